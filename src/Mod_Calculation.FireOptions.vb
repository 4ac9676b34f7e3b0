Imports Analys2D_A3C
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports CA2DPACKAGE2010_x86


Partial Module Mod_Calculation

    ''' <summary>
    ''' Runs the fire check for one member and branches on MyMember.ElementType: steel members get a
    ''' temperature search followed by a protection thickness or a fire class per combination, while
    ''' fully encased, partially encased and circular composite members get their own checks.
    ''' Results come back through the ByRef flags. IsSatisfied is ANDed with the internal
    ''' CalculateOK at the very end, so callers must pass it in as True. lOutOfRange flags geometry
    ''' or tables outside their scope. period returns the class used for composite members.
    ''' NiveauNDC decides how much is written, and None writes nothing.
    ''' </summary>
    Public Sub FLS_options(ByVal MyMember As cls_Member, ByVal MySection As cls_Section, ByVal lTableA3C As Boolean, ByVal MyFire As cls_Fire, ByRef IsSatisfied As Boolean, ByRef lOutOfRange As Boolean, ByVal NiveauNDC As Enum_NiveauDetailNDC, Optional ByRef period As Integer = 0)

        ' --- Purpose of the procedure : FLS design for the definition of the optimal options

        lOutOfRange = False

        ' MinThickness and MaxThickness are filled from the second column of the commercial
        ' tables. That column is compared with Massivete and printed in m^-1, so these two hold
        ' section factors, not thicknesses. Phi scales every table thickness before it is compared
        ' with or printed beside MyFire.Thickness.
        Dim MinThickness, MaxThickness, Phi As Double
        Dim MaxBC As Double
        Dim CalculateOK As Boolean = True
        Dim MaxTimeSteel As Double
        Dim TabDuration() As Integer, l_LoadLevels() As Integer
        ' I_OptValues receives the temperature column of a commercial table and DurationsArray its
        ' section-factor column. The code reads entries from index 1 upward, treating index 1 as
        ' the first table entry and UBound as the last.
        Dim I_OptValues() As Short
        Dim DurationsArray As Double()
        Dim d_Iso As Double
        Dim dlamb As Double
        Dim FcoefELF As Double
        Dim ColMax As Integer
        Dim i_Protection As Integer
        Dim ind_last_TK_out_of_scope As Integer
        Dim ind_last_Ti_out_of_scope As Integer
        ' Solve becomes True only when at least one combination is both checked and carries
        ' forces. The steel, partially encased and circular branches do nothing without it, while
        ' the fully encased branch does not test it.
        Dim Solve As Boolean = False

        Dim ind_first_ELF As Integer = -1

        ' Finds the first checked combination with forces. ind_first_ELF stays -1 when there is
        ' none, which is why every later loop over combinations either depends on Solve or repeats
        ' the same IsChecked/CheckIfNoForces test.
        Dim kk As Integer = 0
        For k = kk To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF(k).IsChecked Then
                If MyMember.CombinaisonsELF(k).CheckIfNoForces = False Then
                    Solve = True
                    ind_first_ELF = k
                    Exit For
                End If
            End If
        Next

        ' ind_ELFSelected records whether any usable combination is also selected. At the Perso
        ' report level it gates the verification headings, so a personalised report prints them
        ' only when the user selected at least one usable combination.
        Dim ind_ELFSelected As Boolean = False

        Dim kkk As Integer = 0
        For k = kkk To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF(k).IsChecked Then
                If MyMember.CombinaisonsELF(k).CheckIfNoForces = False Then
                    If MyMember.CombinaisonsELF(k).IsSelected = True Then
                        ind_ELFSelected = True
                        Exit For
                    End If

                End If

            End If

        Next

        ' nb counts usable combinations and ind_last_ELF keeps the last usable index. ind_last_ELF
        ' bounds every per-combination loop and sizes the per-combination buffers. nb is compared
        ' with the out-of-scope counters, so the steel synthesis reports a scope failure only when
        ' every usable combination hit it. With no usable combination, ind_last_ELF stays 0.
        Dim nb As Integer = 0
        Dim ind_last_ELF As Integer = 0

        For k = 0 To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF(k).IsChecked = True Then
                If MyMember.CombinaisonsELF(k).CheckIfNoForces = False Then
                    nb = nb + 1
                    ind_last_ELF = k
                End If
            End If
        Next

        ' dlamb is passed unchanged as -1 to every FLSsteelChecking call below.
        dlamb = -1

        ' The table buffers are presized before the loaders fill them, and after each loader call
        ' the code reads UBound as the last table entry. l_LoadLevels starts as Nothing and is
        ' filled only in resistance mode for a commercial product.
        TabDuration = New Integer(10000) {}
        I_OptValues = New Short(10000) {}
        DurationsArray = New Double(10000) {}
        l_LoadLevels = Nothing

        ' These are counters of combinations whose commercial sizing fell outside the product's
        ' temperature range (TK) or outside its section-factor range (Ti). Both are compared with
        ' nb after every combination.
        ind_last_TK_out_of_scope = 0
        ind_last_Ti_out_of_scope = 0

        '*****************************************************************************************************************************************'
        'CALCULATIONS FOR ELF COMBINATION IN THE STEEL SECTION
        '*****************************************************************************************************************************************'

        If MyMember.ElementType = Enum_ElementTypes.Steel Then

            ' The whole steel calculation, including every printed line, is skipped when no
            ' combination is usable. In that case CalculateOK stays True and the final AND leaves
            ' IsSatisfied as passed.
            If Solve Then

                ' Phi brings a table thickness to the scale of MyFire.Thickness: 1000 for paint
                ' and 1 otherwise. A table value of 1.5 is therefore compared and printed as 1500
                ' for paint and as 1.5 for the other protections. Where MyFire.Thickness goes back
                ' into a table or into Calcul_Temp, it is divided by Phi.
                If MyFire.Protection = Enum_FireProtection.Paint Then
                    Phi = 1000
                Else
                    Phi = 1
                End If

                ' Only commercial products have product tables. Generic materials skip this block
                ' and rely on Calcul_Temp with the material curves instead.
                If MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                    ' i_Protection selects the product table set (0 for paint, 1 for contour) for
                    ' every Load_DefinitionType1 call. MaxBC is the bound later passed to
                    ' FLSsteelChecking as Phi*MaxBC.
                    If MyFire.Protection = Enum_FireProtection.Paint Then

                        i_Protection = 0
                        MaxBC = 100000

                    ElseIf MyFire.Protection = Enum_FireProtection.Contour Then

                        i_Protection = 1
                        MaxBC = 100

                    End If

                    ' Loads the product's list of available durations into TabDuration.
                    ' TabDuration(0) is then the duration whose tables give the default limits
                    ' read just below.
                    Load_DefinitionType1_Duration(i_Protection, MyMember.Fire.CommercialProduct.Name, TabDuration)

                    ' Loads, for that first duration, the temperature column into I_OptValues and
                    ' the section-factor column into DurationsArray.
                    Load_DefinitionType1_TandV(i_Protection, MyMember.Fire.CommercialProduct.Name, TabDuration(0), I_OptValues, DurationsArray)

                    ' MaxTimeSteel takes the last entry of the temperature column and is passed in
                    ' the temperature argument of the thickness lookup below. d_Iso is therefore
                    ' the table thickness at the first duration, that temperature and the first
                    ' section factor. Phi*d_Iso is the least usable thickness, printed later as
                    ' d_p,min.
                    MaxTimeSteel = I_OptValues(UBound(I_OptValues))
                    MinThickness = DurationsArray(1)
                    MaxThickness = DurationsArray(UBound(DurationsArray))

                    d_Iso = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, TabDuration(0), CInt(MaxTimeSteel), MinThickness)

                    If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                        ' In resistance mode the same duration loader fills l_LoadLevels, the
                        ' product's own list from which the fire dialog takes the requested class.
                        Load_DefinitionType1_Duration(i_Protection, MyFire.CommercialProduct.Name, l_LoadLevels)
                    End If

                    '----------------------------------------------------------------------------------'
                    ' NO DESIGN POSSIBLE IF THE STEEL AND PROTECTION COMBINATIONS ARE NOT CORRECTED '
                    '----------------------------------------------------------------------------------'
                    If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load AndAlso MyFire.Thickness > 1.0E-5 AndAlso (Phi * d_Iso > MyFire.Thickness Or MaxThickness < Massivete(MyFire, MySection)) Then
                        ' A given thickness is rejected when it is below the product minimum
                        ' Phi*d_Iso, or when the member's section factor exceeds the table's
                        ' largest one. Example: paint with d_Iso 0.4 gives a minimum of 400, so a
                        ' given 350 fails. Without a report the sub returns at once. With a report
                        ' it carries on, so the reason can be printed, but CalculateOK stays
                        ' False.
                        CalculateOK = False
                        IsSatisfied = False
                        If NiveauNDC = Enum_NiveauDetailNDC.None Then
                            Return
                        End If
                    End If
                End If

                ' Loads the "#NDCFLS" text block of the current language into Bloc. Every
                ' Bloc.Item label used below depends on this call having run first.
                Dim FLSFile = New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCFLS") : FLSFile.CreationBloc(Bloc)

                ' The same report gating is used throughout. None writes nothing, and Synthese
                ' skips the option and detail parts. Perso writes a part only when its NDCperso
                ' flag is set, and the other levels write every part.
                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                        SautePage()
                        AddTitre(1, Bloc.Item("FIRE"))
                    End If
                End If

                If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                        AddTitre(2, Bloc.Item("OPTIONS"))

                        ' The option title states whether the run sizes a protection thickness or
                        ' finds a resistance class. The rest of the steel branch splits on the
                        ' same MyFire.Options value.
                        If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                            AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                            AddLigneNDC("\TW2\G" & Bloc.Item("LBLRESISTANCE") & "\g")
                        Else
                            AddLigneNDC(TABW2 & Bloc.Item("THICKNESS"))
                            AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")

                        End If

                    End If

                    ' The heating part describes the exposure, the protection and its material
                    ' data, the section factors and the surface constants that the temperature
                    ' calculation relies on.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_HeatTransfert Then

                        AddTitre(2, Bloc.Item("HEATING"))

                        If MyFire.FireExposure = Enum_FireExposure.FourSides Then
                            AddLigneNDC(TABW2 & Bloc.Item("EXPOSURE") & TAB01 & Bloc.Item("4SIDES"))
                        Else
                            AddLigneNDC(TABW2 & Bloc.Item("EXPOSURE") & TAB01 & Bloc.Item("3SIDES"))
                        End If

                        ' strUnitThickness is the unit suffix appended to every thickness printed
                        ' later. It stays empty for any protection not listed, so such thicknesses
                        ' print without a unit.
                        Dim strUnitThickness As String = String.Empty

                        ' And binds tighter than OrElse here. The protection block therefore
                        ' prints in thickness mode when lNotThickness is False, or in resistance
                        ' mode whatever lNotThickness holds.
                        If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load AndAlso Not MyFire.lNotThickness OrElse MyFire.Options = Enum_FireDesignOptions.Resistance Then

                            If MyFire.Protection = Enum_FireProtection.Contour Then

                                strUnitThickness = " mm\="
                                AddLigneNDC(TABW2 & Bloc.Item("FIREPROTECTION") & TAB01 & Bloc.Item("CONTOUR"))

                            ElseIf MyFire.Protection = Enum_FireProtection.Hollow Then
                                strUnitThickness = " mm\="

                                AddLigneNDC(TABW2 & Bloc.Item("FIREPROTECTION") & TAB01 & Bloc.Item("HOLLOW"))

                            ElseIf MyFire.Protection = Enum_FireProtection.Paint Then
                                ' Paint gets its own unit suffix, matching the Phi = 1000 scale
                                ' applied to its table thicknesses.
                                strUnitThickness = " \=\Sm\s\=m\="

                                AddLigneNDC(TABW2 & Bloc.Item("FIREPROTECTION") & TAB01 & Bloc.Item("PAINT"))

                            End If

                            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                                AddLigneNDC(TABW2 & Bloc.Item("PROTNAME") & TAB01 & MyMember.Fire.GenericMaterial.Name)

                            ElseIf MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then
                                AddLigneNDC(TABW2 & Bloc.Item("PROTNAME") & TAB01 & MyMember.Fire.CommercialProduct.Name)
                                ' A commercial product is followed by an indented line holding its
                                ' Company value in parentheses.
                                AddLigneNDC("\T60(" & MyMember.Fire.CommercialProduct.Company & ")")
                            End If

                            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                                ' These are the eight column widths of the generic material table:
                                ' three value pairs (temperature with cp, lambda and rho),
                                ' separated by two empty spacer columns of width 5.
                                Dim TabCaracteristicsGeneric() As Integer = New Integer(7) {10, 15, 5, 10, 15, 5, 10, 15}
                                '---------------------------------------------------------------------------'
                                ' DEFINITION & VERIFICATION OF THE MATERIAL DATA '
                                '---------------------------------------------------------------------------'
                                Dim SumColumns As Integer = 0
                                ' SumColumns totals the widths, 85 here. The table is centred by
                                ' the offset 50 - CInt(85/2); CInt rounds 42.5 to the even 42,
                                ' giving "\TABLEAU 08".
                                For i_col As Integer = 0 To TabCaracteristicsGeneric.GetUpperBound(0)
                                    SumColumns += TabCaracteristicsGeneric(i_col)
                                Next

                                ' Starts a new page when the header and a few rows would pass the
                                ' 52-line page limit used throughout this sub.
                                If nbLignes + 4 > MAXLIGNEPPAG Then
                                    SautePage()
                                End If

                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(SumColumns / 2), "00"))
                                ' InitialiseLigne opens a row. The header row uses filled cells
                                ' with the symbols and units of each curve, and the spacer columns
                                ' get blank unfilled cells.
                                InitialiseLigne(8, HLIGNEENTETE)
                                AddCelluleFond(TabCaracteristicsGeneric(0), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                AddCelluleFond(TabCaracteristicsGeneric(1), 15, PositionTexteInCell.Centre, "\Ic\i\-p\= (J kg\+-1\=K\+-1\=)")
                                AddCellule(TabCaracteristicsGeneric(2), 0, PositionTexteInCell.Centre, "")
                                AddCelluleFond(TabCaracteristicsGeneric(3), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                AddCelluleFond(TabCaracteristicsGeneric(4), 15, PositionTexteInCell.Centre, "\I\Sl\s\i\-p\= (W m\+-1\=K\+-1\=)")
                                AddCellule(TabCaracteristicsGeneric(5), 0, PositionTexteInCell.Centre, "")
                                AddCelluleFond(TabCaracteristicsGeneric(6), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                AddCelluleFond(TabCaracteristicsGeneric(7), 15, PositionTexteInCell.Centre, "\I\Sr\s\i\-p\= (kg m\+-3\=)")

                                ' ColMax is the row count, the longest of the three point lists;
                                ' shorter lists get blank cells. Example: 5 cp points, 3 lambda
                                ' points and 7 rho points give 7 rows, with lambda blank from the
                                ' fourth row on. ColMax also forces a page break further down when
                                ' it exceeds 15.
                                ColMax = Max(Max(MyFire.GenericMaterial.nbPointsCP, MyFire.GenericMaterial.nbPointsLambda), MyFire.GenericMaterial.nbPointsRho)

                                Dim i As Integer

                                For i = 0 To ColMax - 1

                                    InitialiseLigne(8, HLIGNE)

                                    'THERMIC CHARACTERISTIC

                                    If i < MyFire.GenericMaterial.nbPointsCP Then
                                        ' Each material curve is a two-row array. Row 0 holds the
                                        ' temperature of a point and row 1 the property value at
                                        ' that point.
                                        AddCellule(TabCaracteristicsGeneric(0), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.CP(0, i), "0.0"))
                                        AddCellule(TabCaracteristicsGeneric(1), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.CP(1, i), "0.0"))
                                    Else
                                        AddCellule(TabCaracteristicsGeneric(0), 0, PositionTexteInCell.Centre, "")
                                        AddCellule(TabCaracteristicsGeneric(1), 0, PositionTexteInCell.Centre, "")
                                    End If

                                    AddCellule(TabCaracteristicsGeneric(2), 0, PositionTexteInCell.Centre, "")

                                    If i < MyFire.GenericMaterial.nbPointsLambda Then
                                        AddCellule(TabCaracteristicsGeneric(3), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.Lambda(0, i), "0.0"))
                                        AddCellule(TabCaracteristicsGeneric(4), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.Lambda(1, i), "0.00"))
                                    Else
                                        AddCellule(TabCaracteristicsGeneric(3), 0, PositionTexteInCell.Centre, "")
                                        AddCellule(TabCaracteristicsGeneric(4), 0, PositionTexteInCell.Centre, "")
                                    End If

                                    AddCellule(TabCaracteristicsGeneric(5), 0, PositionTexteInCell.Centre, "")

                                    If i < MyFire.GenericMaterial.nbPointsRho Then
                                        AddCellule(TabCaracteristicsGeneric(6), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.Rho(0, i), "0.0"))
                                        AddCellule(TabCaracteristicsGeneric(7), 15, PositionTexteInCell.Centre, Format(MyFire.GenericMaterial.Rho(1, i), "0.0"))
                                    Else
                                        AddCellule(TabCaracteristicsGeneric(6), 0, PositionTexteInCell.Centre, "")
                                        AddCellule(TabCaracteristicsGeneric(7), 0, PositionTexteInCell.Centre, "")
                                    End If

                                    ' When a row takes the page past 52 lines and rows remain, the
                                    ' table is closed, a page is started and the header is
                                    ' repeated, so a continued table always starts with its
                                    ' header. The last row never triggers this, leaving FinTableau
                                    ' after the loop to close the table.
                                    If nbLignes > MAXLIGNEPPAG Then
                                        If i < ColMax - 1 Then
                                            FinTableau()
                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(SumColumns / 2), "00"))
                                            InitialiseLigne(8, HLIGNEENTETE)
                                            AddCelluleFond(TabCaracteristicsGeneric(0), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                            AddCelluleFond(TabCaracteristicsGeneric(1), 15, PositionTexteInCell.Centre, "\Ic\i\-p\= (J kg\+-1\=K\+-1\=)")
                                            AddCelluleFond(TabCaracteristicsGeneric(2), 0, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(TabCaracteristicsGeneric(3), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                            AddCelluleFond(TabCaracteristicsGeneric(4), 15, PositionTexteInCell.Centre, "\I\Sl\s\i\-p\= (W m\+-1\=K\+-1\=)")
                                            AddCelluleFond(TabCaracteristicsGeneric(5), 0, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(TabCaracteristicsGeneric(6), 15, PositionTexteInCell.Centre, "\I\Sq\s\i\= (°C)")
                                            AddCelluleFond(TabCaracteristicsGeneric(7), 15, PositionTexteInCell.Centre, "\I\Sr\s\i\-p\= (kg m\+-3\=)")
                                        End If
                                    End If
                                Next
                                FinTableau()
                            End If

                        End If

                        ' Prints the section factor Am/V and the box value [Am/V]b, both rounded
                        ' to whole m^-1. Massivete and MassiveteCaisson are called again wherever
                        ' the checks below need these values.
                        AddLigneNDC(TABW2 & Bloc.Item("SECTIONFACTORS") & "\T60\IA\i\-m\=/\IV\i\=\T68= " & Format(Massivete(MyFire, MySection), "0") & " m\+-1\=")
                        AddLigneNDC("\TW2\T60[\IA\i\-m\=/\IV\i\=]\-b\=\T68= " & Format(MassiveteCaisson(MyFire, MySection), "0") & " m\+-1\=")

                        Select Case MySection.TypeOfProfile

                            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                                AddLigneNDC(TABW2 & Bloc.Item("SHADOW"))
                                ' For rolled and welded profiles the unprotected shadow factor is
                                ' 0.9 times the box factor over the section factor. Example:
                                ' 0.9*150/200 = 0.675, printed as 0.68. The protected value is
                                ' printed as 1.0.
                                AddLigneNDC("\TW2\I" & Bloc.Item("SHADUNPROT") & "\i\=\T60\Ik\i\-sh\=\T68= " & Format(0.9 * MassiveteCaisson(MyFire, MySection) / Massivete(MyFire, MySection), "0.00"))
                                AddLigneNDC("\TW2\I" & Bloc.Item("SHADPROT") & "\i\=\T60\Ik\i\-sh\=\T68= " & Format(1.0, "0.0"))

                        End Select

                        If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
                                ' For a generic material the requested class is read from the
                                ' Duration table, indexed by ind_Resistance.
                                AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE") & "\T60\GR" & Duration(MyFire.ind_Resistance) & "\g")
                            ElseIf MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then
                                ' For a commercial product the class, picked from the product's own
                                ' list, is stored by ind_Resistance as well.
                                AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE") & "\T60\GR" & Duration(MyFire.ind_Resistance) & "\g")
                            End If

                        Else

                            ' lNotThickness overwrites MyFire.Thickness with 0 on the shared fire
                            ' object. Every later comparison and every Calcul_Temp call in this
                            ' run therefore sees an unprotected member.
                            If MyFire.lNotThickness Then
                                MyFire.Thickness = 0
                            End If

                            ' A thickness under 1e-5 is treated as no protection at all.
                            If MyFire.Thickness < 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("THICKNESS") & TAB01 & Bloc.Item("NOPROTECTION"))

                            Else

                                If MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                                    ' The commercial minimum Phi*d_Iso is printed first, so the
                                    ' reader sees what the given thickness is compared with.
                                    AddLigneNDC(TABW2 & Bloc.Item("AVAILTHICKNESS") & "\T60\Id\i\-p,min\=\T68= " & Phi * d_Iso & strUnitThickness)

                                    ' A given thickness that reaches the minimum is printed with
                                    ' ">=". Below the minimum the line is highlighted and the sub
                                    ' ends with both flags False, skipping every combination
                                    ' check.
                                    If Phi * d_Iso <= MyFire.Thickness Then
                                        AddLigneNDC(TABW2 & Bloc.Item("THICKNESS") & "\T60\Id\i\-p\=\T68= " & MyFire.Thickness & strUnitThickness & " (>= " & Phi * d_Iso & strUnitThickness & ")")

                                    Else
                                        AddLigneNDC(TABW2 & Bloc.Item("THICKNESS") & "\T60\Id\i\-p\=\T68= " & MyFire.Thickness & strUnitThickness & "\G (< " & Phi * d_Iso & strUnitThickness & ")\g")
                                        SauteLigne()
                                        AddLigneNDC("\TW2\G" & Bloc.Item("THICKOUTOFSCOPE") & "\g")
                                        CalculateOK = False
                                        IsSatisfied = False
                                        Exit Sub
                                    End If

                                Else
                                    ' Generic thicknesses are printed rounded to whole units with
                                    ' no minimum test, since a generic material has no product
                                    ' table.
                                    AddLigneNDC(TABW2 & Bloc.Item("THICKNESS") & "\T60\Id\i\-p\=\T68= " & Format(MyFire.Thickness, "0") & strUnitThickness)
                                End If

                            End If

                        End If

                        ' The convection coefficient and fire emissivity come from FireConstants,
                        ' the same constants used in the heating calculation.
                        AddLigneNDC(TABW2 & Bloc.Item("HEATTRANSFER") & "\T60\Sa\s\-c\=\T68= " & Format(FireConstants.ALPHAC, "00") & " W m\+-2\= K\+-1\=")
                        AddLigneNDC(TABW2 & Bloc.Item("FIREEMISSIVITY") & "\T60\I\Se\s\i\-f\=\T68= " & Format(FireConstants.EPSILONF, "0.0"))

                        Dim strGalvanizing As String

                        ' Hot-dip galvanising halves the steel emissivity up to 500 °C, printed as
                        ' 0.5*EPSILONM, and keeps the full EPSILONM above 500 °C.
                        If MyFire.lGalvanizedSteelProfile Then
                            strGalvanizing = Bloc.Item("YES")
                        Else
                            strGalvanizing = Bloc.Item("NO")
                        End If

                        AddLigneNDC(TABW2 & Bloc.Item("HDGALVANIZING") & TAB01 & strGalvanizing)

                        If Not MyFire.lGalvanizedSteelProfile Then

                            AddLigneNDC(TABW2 & Bloc.Item("STEELEMISSIVITY") & "\T60\I\Se\s\i\-m\=\T68= " & Format(FireConstants.EPSILONM, "0.0"))
                        Else

                            AddLigneNDC(TABW2 & Bloc.Item("STEELEMISSIVITY"))
                            AddLigneNDC("\TW2\I\Sq\s\i\-a\= <= 500°C\T60\I\Se\s\i\-m\=\T68= " & Format(0.5 * FireConstants.EPSILONM, "0.00"))
                            AddLigneNDC("\TW2\I\Sq\s\i\-a\= > 500°C\T60\I\Se\s\i\-m\=\T68= " & Format(FireConstants.EPSILONM, "0.0"))
                        End If

                        ' ColMax is non-zero only after a generic material table was printed. A
                        ' table of more than 15 rows forces a fresh page before the verification
                        ' part.
                        If ColMax > 15 Then
                            SautePage()
                        End If

                    End If

                    ' Evaluated as (level not Perso) OrElse (lFIRE_Details AndAlso
                    ' ind_ELFSelected), because AndAlso binds tighter than OrElse.
                    If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                        AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))

                        ' The column position (top storey, intermediate storey or other) is
                        ' printed only for vertical members.
                        If MyMember.Orientation = Enum_Orientation.Vertical Then

                            Select Case MyFire.ElementPosition
                                Case Enum_ElementPosition.ColumnTopStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                Case Enum_ElementPosition.ColumnIntermediateStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                Case Else
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                            End Select

                        End If

                    End If

                ElseIf NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                    ' The summary level prints no detail, but the commercial thickness test still
                    ' applies. Here a given thickness must exceed Phi*d_Iso by more than 1e-5,
                    ' otherwise the sub ends with both flags False.
                    If MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                        If MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load Then

                            If MyFire.Thickness > 1.0E-5 AndAlso Phi * d_Iso > MyFire.Thickness - 1.0E-5 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("THICKOUTOFSCOPE") & "\g")

                                CalculateOK = False
                                IsSatisfied = False
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                '----------------------------------------------------------------------------------'
                ' DEFINITION OF THE COMBINATION CEILING TEMPERATURE '
                '----------------------------------------------------------------------------------'

                Dim tabTemperatureCriticalSteel(20) As Double

                ' These are shared work arrays of 21 slots. Every slot from Enum_Gamma.N up to 20
                ' is set to -1 before use. Arrays are reference types, so FLSsteelCritical and
                ' FLSsteelChecking read and write these same buffers across calls and across
                ' combinations: FLSsteelChecking merges each combination's worst ratios into them
                ' for the synthesis printed after the last one.
                Dim i_tabTemperatureCriticalSteel As Enum_Gamma

                For i_tabTemperatureCriticalSteel = Enum_Gamma.N To CType(20, Enum_Gamma)
                    tabTemperatureCriticalSteel(i_tabTemperatureCriticalSteel) = -1
                Next

                ' Further shared buffers, filled and read by the two steel routines: the
                ' combination and the abscissa of each merged ratio.
                Dim ind_Combinaison(20) As Integer
                Dim tabTemperatureCriticalSteelReference(20) As Double
                Dim tabTemperatureCriticalSteelN(20) As Double
                Dim tabTemperatureCriticalSteelMN(20) As Double

                ' tabTemperatureBeg and tabTemperatureEnd have one slot per combination index up
                ' to ind_last_ELF and are filled by FLSsteelChecking.
                Dim tabTemperatureBeg() As Double = New Double(ind_last_ELF) {}
                Dim tabTemperatureEnd() As Double = New Double(ind_last_ELF) {}

                Dim ind_ELF As Integer
                Dim tR_Max As Double
                Dim tR_Min As Double
                Dim IsCriticalOK As Boolean
                Dim TempSup As Double
                Dim TempSupInitial As Double
                Dim TempInf As Double
                Dim tempTD As Single
                Dim MaximumTimeSteel As Double
                ' Thickness is declared As Object and receives Doubles and array elements, so each
                ' use goes through CDbl.
                Dim Thickness As Object
                Dim Bc_Max As Integer
                Dim Bc_Min As Double
                Dim pasG As Double
                Dim ib As Integer
                Dim MassiveIso As Double
                Dim tabTempProductCommercial() As Short
                Dim tabTempDurationCommercial() As Double
                Dim StepTempMinV2 As Double
                Dim StepThicknessMaxV2 As Double
                Dim StepTempSupAfterStepThicknessV2 As Double
                Dim StepTempInfAfterStepThicknessV2 As Double
                Dim d_IsoStepTempSupAfterStepThicknessV2, d_IsoStepTempInfAfterStepThicknessV2 As Double
                Dim NewLine As Boolean
                Dim Rmax As Integer
                Dim iR As Integer
                Dim Rintermediaire As Double
                Dim ThicknessMax As Integer
                Dim Thickness_CommercialProduct As Single
                Dim TempCommercialProduct As Single
                Dim R_RetenueDim_stiff_PI As Single
                Dim d_Iso_Intermediaire_stiff As Double
                Dim StepThicknessMinStiff As Double
                Dim StepThicknessMaxStiff As Double
                Dim StepTempInfStiff As Double
                Dim StepTempSupStiff As Double
                Dim StepThicknessInfStiff As Double
                Dim StepThicknessSupStiff As Double

                ' The steel loop runs over combinations from the first usable one to the last.
                ' Unchecked combinations and combinations without forces in between are skipped by
                ' the test below.
                For ind_ELF = ind_first_ELF To ind_last_ELF

                    If MyMember.CombinaisonsELF(ind_ELF).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELF).CheckIfNoForces Then

                        ' What the earlier combinations merged is kept aside here, and put back
                        ' after each search below in place of what the search left there.
                        Dim tabMergedCriticalSteel() As Double = CType(tabTemperatureCriticalSteel.Clone(), Double())
                        Dim ind_MergedCombinaison() As Integer = CType(ind_Combinaison.Clone(), Integer())
                        Dim tabMergedCriticalSteelReference() As Double = CType(tabTemperatureCriticalSteelReference.Clone(), Double())

                        '----------------------------------------------------------------------------------------------------------'
                        ' Comparison between the critical steel temperature and the temperature gradient 
                        '----------------------------------------------------------------------------------------------------------'

                        tR_Max = 1200
                        ' Step 1 finds TempSup, the highest whole temperature between 20 and 1200
                        ' at which FLSsteelCritical still sets IsCriticalOK for this combination.
                        tR_Min = 20

                        FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, tR_Min, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)

                        ' If the check already fails at 20, TempSup is 20 and no search is made.
                        If Not IsCriticalOK Then

                            TempSup = tR_Min

                        Else

                            ' This bisection assumes IsCriticalOK holds below some temperature and
                            ' fails above it. Example with passes up to 587: 610 fails; 315, 463,
                            ' 537 and 574 pass; 592 fails; 583 passes; 588 fails; 586 and 587
                            ' pass. The bracket 587 to 588 then has width 1, and TempSup is 587.
                            ' Ceiling keeps every probe a whole number.
                            Do Until Abs(tR_Max - tR_Min) <= 1
                                TempInf = Ceiling((tR_Max + tR_Min) / 2)
                                FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)
                                If IsCriticalOK = True Then
                                    tR_Min = TempInf
                                    TempSup = TempInf
                                Else
                                    tR_Max = TempInf
                                End If
                            Loop

                            ' A failing last probe does not update TempSup. Stepping TempInf down
                            ' by one lands on the lower end of the bracket, and re-running
                            ' FLSsteelCritical there leaves the shared arrays computed at the
                            ' accepted temperature, not the rejected one. If every probe failed,
                            ' the last probe was 21, so this yields 20.
                            If IsCriticalOK = False Then
                                TempInf = TempInf - 1

                                FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)
                                TempSup = TempInf

                            End If

                        End If

                        ' TempSupInitial keeps this value so the resistance branch can restore it
                        ' after its unprotected trial.
                        TempSupInitial = TempSup

                        '----------------------------------------------------------------------------------------------------------'
                        ' INITIALIZATION OF VARIABLES 
                        '----------------------------------------------------------------------------------------------------------'

                        For ii As Integer = 0 To 20
                            ' The shared arrays go back to what the earlier combinations merged,
                            ' so the next search does not start from values left by step 1.
                            tabTemperatureCriticalSteel(ii) = tabMergedCriticalSteel(ii)
                            ind_Combinaison(ii) = ind_MergedCombinaison(ii)
                            tabTemperatureCriticalSteelReference(ii) = tabMergedCriticalSteelReference(ii)
                        Next

                        '----------------------------------------------------------------------------------------------------------'
                        ' STEP 2 OF THE ITERATIVE PROCESS FOR DETERMINING OF TEMPERATURE VALUE OF N-MN COMBINATION 
                        '----------------------------------------------------------------------------------------------------------'

                        If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                            ' In resistance mode the requested duration comes from Duration for a
                            ' generic material and for a commercial product alike.
                            MaximumTimeSteel = 0

                            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then

                                MaximumTimeSteel = Duration(MyFire.ind_Resistance)

                            ElseIf MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                                MaximumTimeSteel = Duration(MyFire.ind_Resistance)

                            End If

                            ' Step 2 first tries the member without protection. Thickness is set
                            ' to 0, and lNotThickness is set to True on the shared MyFire object,
                            ' so the repeated bisection below sees an unprotected member.
                            Thickness = 0

                            ' lNotThickness is switched back to False only when this unprotected
                            ' trial fails. When the trial passes, it stays True on MyFire after
                            ' this sub.
                            MyFire.lNotThickness = True

                            tR_Max = 1200
                            tR_Min = 20

                            ' The same bisection as in step 1 gives tempTD, the highest
                            ' temperature FLSsteelCritical accepts in the unprotected state.
                            FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, tR_Min, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)

                            If Not IsCriticalOK Then

                                tempTD = CSng(tR_Min)

                            Else

                                Do Until Abs(tR_Max - tR_Min) <= 1
                                    TempInf = Ceiling((tR_Max + tR_Min) / 2)
                                    FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)

                                    If IsCriticalOK = True Then

                                        tR_Min = TempInf
                                        tempTD = CSng(TempInf)

                                    Else

                                        tR_Max = TempInf

                                    End If
                                Loop

                                If IsCriticalOK = False Then

                                    TempInf = TempInf - 1

                                    FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)

                                    tempTD = CSng(TempInf)

                                End If
                            End If

                            ' The shared arrays go back to what the earlier combinations merged
                            ' before FLSsteelChecking uses them.
                            For jjjj As Integer = 0 To 20
                                tabTemperatureCriticalSteel(jjjj) = tabMergedCriticalSteel(jjjj)
                                ind_Combinaison(jjjj) = ind_MergedCombinaison(jjjj)
                                tabTemperatureCriticalSteelReference(jjjj) = tabMergedCriticalSteelReference(jjjj)
                            Next

                            ' TempSup now holds the unprotected limit temperature.
                            TempSup = tempTD

                            ' TempInf is the steel temperature Calcul_Temp gives for zero
                            ' thickness after the requested duration. FLSsteelChecking compares
                            ' the two and sets IsCriticalOK.
                            TempInf = Calcul_Temp(0, MaximumTimeSteel, MyFire, MySection, MyFire.GenericMaterial)

                            ' Reports the unprotected trial with thickness 0 and the bounds
                            ' Phi*MaxBC and MaxThickness. When it passes, the combination needs no
                            ' protection and nothing more is done for it.
                            FLSsteelChecking(ind_ELF, 0, CDbl(Thickness), Phi * MaxBC, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, MaxThickness, True, 0)

                            ' A failure means bare steel does not last the requested duration, so
                            ' a protection must be sized. TempSup goes back to the step-1 value
                            ' and the flag is reset for the search below.
                            If Not IsCriticalOK Then
                                TempSup = TempSupInitial
                                IsCriticalOK = True

                                ' On the first combination CalculateOK is reset to True,
                                ' discarding the unprotected failure. On later combinations,
                                ' ANDing with the IsCriticalOK just set to True leaves CalculateOK
                                ' unchanged.
                                If Abs(ind_ELF - ind_first_ELF) <= 1.0E-5 Then
                                    CalculateOK = True
                                Else
                                    CalculateOK = CalculateOK And IsCriticalOK
                                End If

                                MyFire.lNotThickness = False

                                ' Commercial product: first check that the requested duration lies
                                ' inside the durations the product covers.
                                If MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                                    '----------------------------------------------------------------------------------------------------------'
                                    ' THE DURATION IS OUT OF COMMERCIAL PRODUCT SCOPE
                                    '----------------------------------------------------------------------------------------------------------'
                                    If Int(MaximumTimeSteel) < TabDuration(LBound(TabDuration)) OrElse Int(MaximumTimeSteel) > TabDuration(UBound(TabDuration)) Then
                                        ' Example: a product covering R30 to R120 with R180
                                        ' requested prints MAXITIME with "R120 (< R180)". The sub
                                        ' then ends with both flags False, whatever the report
                                        ' level.
                                        If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                            If Int(MaximumTimeSteel) < TabDuration(LBound(TabDuration)) Then
                                                AddLigneNDC(TABW2 & Bloc.Item("MINITIME"))

                                                AddLigneNDC("\TW2\T60R" & TabDuration(LBound(TabDuration)) & "\G (> R" & Format(MaximumTimeSteel, "0") & ")\g")
                                            Else
                                                AddLigneNDC(TABW2 & Bloc.Item("MAXITIME"))

                                                AddLigneNDC("\TW2\T60R" & TabDuration(UBound(TabDuration)) & "\G (< R" & Format(MaximumTimeSteel, "0") & ")\g")

                                            End If
                                            SauteLigne()
                                            AddLigneNDC("\TW2\G" & Bloc.Item("TIMEOUTOFSCOPE") & "\g")
                                        End If
                                        CalculateOK = False
                                        IsSatisfied = False
                                        Exit Sub
                                    End If

                                    ' Reloads the product tables at the requested duration.
                                    ' MaxThickness becomes that table's largest section factor,
                                    ' and a member whose section factor reaches it (within 1e-5)
                                    ' cannot be covered, so the sub ends.
                                    Load_DefinitionType1_TandV(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(MaximumTimeSteel), I_OptValues, DurationsArray)
                                    MaxThickness = DurationsArray(UBound(DurationsArray))

                                    If MaxThickness < Massivete(MyFire, MySection) + 1.0E-5 Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                            AddLigneNDC(TABW2 & Bloc.Item("MAXISECTIONFACTOR") & TAB01 & Format(MaxThickness, "0") & " m\+-1\=\G (< " & Format(Massivete(MyFire, MySection), "0") & " m\+-1\=)\g")
                                            SauteLigne()
                                            AddLigneNDC("\TW2\G" & Bloc.Item("SECTIONOUTOFSCOPE") & "\g")
                                        End If

                                        CalculateOK = False
                                        IsSatisfied = False
                                        Exit Sub
                                    End If

                                End If

                                ' For horizontal members heated on three sides, TempSup is
                                ' searched again with the same bisection, now with lNotThickness
                                ' back to False. The shared arrays go back afterwards to what the
                                ' earlier combinations merged.
                                If MyMember.Orientation = Enum_Orientation.Horizontal AndAlso MyFire.FireExposure = Enum_FireExposure.ThreeSides Then

                                    '----------------------------------------------------------------------------------------------------------'
                                    ' DEFINITION OF THE OMEGA C PARAMETER IF THE SECTION IS UNPROTECTED
                                    '----------------------------------------------------------------------------------------------------------'

                                    tR_Max = 1200
                                    tR_Min = 20

                                    FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, tR_Min, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)
                                    If Not IsCriticalOK Then
                                        TempSup = tR_Min

                                    Else

                                        Do Until Abs(tR_Max - tR_Min) <= 1
                                            TempInf = Ceiling((tR_Max + tR_Min) / 2)

                                            FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)

                                            If IsCriticalOK = True Then

                                                tR_Min = TempInf
                                                TempSup = TempInf
                                            Else
                                                tR_Max = TempInf
                                            End If
                                        Loop

                                        If IsCriticalOK = False Then
                                            TempInf = TempInf - 1

                                            FLSsteelCritical(ind_ELF, MyMember, MySection, MyFire, TempInf, IsCriticalOK, Enum_NiveauDetailNDC.None, tabTemperatureCriticalSteel, ind_first_ELF, ind_Combinaison, tabTemperatureCriticalSteelReference)
                                            TempSup = TempInf

                                        End If
                                    End If

                                    For iiiF As Integer = 0 To 20
                                        tabTemperatureCriticalSteel(iiiF) = tabMergedCriticalSteel(iiiF)
                                        ind_Combinaison(iiiF) = ind_MergedCombinaison(iiiF)
                                        tabTemperatureCriticalSteelReference(iiiF) = tabMergedCriticalSteelReference(iiiF)
                                    Next

                                End If

                                ' Generic material: candidate thicknesses are tried from thinnest
                                ' to thickest. The steel temperature for each comes from
                                ' Calcul_Temp with the material curves.
                                If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Then

                                    ' Contour uses ib*5 for ib from 2 to 10, i.e. 10 to 50. Paint
                                    ' uses ib*0.05 for ib from 1 to 80, i.e. 0.05 to 4.0. pasG is
                                    ' not set for hollow protection, because its thicknesses come
                                    ' from an array.
                                    Select Case MyFire.Protection
                                        Case Enum_FireProtection.Contour
                                            Bc_Min = 2
                                            Bc_Max = 10
                                            pasG = 5
                                        Case Enum_FireProtection.Paint
                                            Bc_Min = 1
                                            Bc_Max = 80
                                            pasG = 0.05
                                        Case Enum_FireProtection.Hollow
                                            Bc_Min = 1
                                            ' Hollow protection takes every entry of
                                            ' Thickness_Hollow. Bc_Max is its element count,
                                            ' because ib is 1-based.
                                            Bc_Max = Thickness_Hollow.GetUpperBound(0) + 1
                                    End Select

                                    For ib = CInt(Bc_Min) To Bc_Max

                                        ' Since ib is 1-based, Thickness_Hollow(ib - 1) walks the
                                        ' array from its first element.
                                        If MyFire.Protection = Enum_FireProtection.Hollow Then
                                            Thickness = Thickness_Hollow(ib - 1)
                                        Else
                                            Thickness = ib * pasG
                                        End If

                                        ' TempInf is the steel temperature after the requested
                                        ' duration with this candidate thickness.
                                        TempInf = Calcul_Temp(CDbl(Thickness), MaximumTimeSteel, MyFire, MySection, MyMember.Fire.GenericMaterial)

                                        ' FLSsteelChecking runs only when the heated temperature
                                        ' is at most 1 degree above TempSup (plus 1e-5), or on the
                                        ' last candidate, so the thickest option is always
                                        ' reported even when it fails. Example with TempSup 550:
                                        ' thicknesses giving 610 and 570 are skipped, and the one
                                        ' giving 545 is checked.
                                        If TempInf <= TempSup + 1 + 1.0E-5 OrElse ib = Bc_Max Then

                                            'appel de la verification pour une protection ib
                                            FLSsteelChecking(ind_ELF, ib, CDbl(Thickness), Bc_Max, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, 0, True, 0)

                                            ' The first candidate whose check passes ends the
                                            ' search, so the thinnest sufficient thickness is the
                                            ' one reported.
                                            If IsCriticalOK = True Then
                                                Exit For
                                            End If
                                        End If
                                    Next

                                ElseIf MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                                    '----------------------------------------------------------------------------------------------------------'
                                    ' DEFINITION OF THE MINIMAL PRODUCT THICKNESS TO GUARANTEE THE FIRE RESISTANCE CLASS REQUESTED
                                    '----------------------------------------------------------------------------------------------------------'

                                    tabTempProductCommercial = New Short(100000) {}
                                    ' Commercial sizing: the buffers for the temperature and
                                    ' section-factor columns are allocated anew for each
                                    ' combination.
                                    tabTempDurationCommercial = New Double(10000) {}

                                    ' Thickness -1 marks "no thickness found" for
                                    ' FLSsteelChecking. MassiveIso is the member's section factor.
                                    ' The Step variables start at -1 so that unset values fail the
                                    ' later positivity tests.
                                    Thickness = -1.0
                                    StepTempMinV2 = -1
                                    StepThicknessMaxV2 = -1
                                    MassiveIso = Massivete(MyFire, MySection)

                                    StepTempInfAfterStepThicknessV2 = -1
                                    StepTempSupAfterStepThicknessV2 = -1

                                    ' TempInf starts at TempSup, so a member whose table does not
                                    ' meet either condition below is checked at its own limit
                                    ' temperature.
                                    TempInf = TempSup

                                    ' Loads the product's temperature column and section-factor
                                    ' column for the requested duration.
                                    Load_DefinitionType1_TandV(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(MaximumTimeSteel), tabTempProductCommercial, tabTempDurationCommercial)

                                    ' Sizing is attempted only when the table's first temperature
                                    ' is at or below TempSup, and the member's section factor lies
                                    ' between the table's first and last section factors, each
                                    ' within 1e-5.
                                    If tabTempProductCommercial(1) <= TempSup + 1.0E-5 AndAlso tabTempDurationCommercial(1) <= MassiveIso + 1.0E-5 AndAlso tabTempDurationCommercial(UBound(tabTempDurationCommercial)) >= MassiveIso - 1.0E-5 Then

                                        ' Walks consecutive section-factor pairs and looks up the
                                        ' thickness at TempSup for the lower and the upper value
                                        ' of each.
                                        For ib = 1 To UBound(tabTempDurationCommercial) - 1

                                            StepTempInfAfterStepThicknessV2 = tabTempDurationCommercial(ib)
                                            StepTempSupAfterStepThicknessV2 = tabTempDurationCommercial(ib + 1)

                                            d_IsoStepTempInfAfterStepThicknessV2 = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(MaximumTimeSteel), CInt(TempSup), StepTempInfAfterStepThicknessV2)
                                            d_IsoStepTempSupAfterStepThicknessV2 = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(MaximumTimeSteel), CInt(TempSup), StepTempSupAfterStepThicknessV2)

                                            ' The walk stops at the first pair whose upper section
                                            ' factor has no thickness (result under 1e-5), leaving
                                            ' the Step variables holding the last pair examined.
                                            If d_IsoStepTempSupAfterStepThicknessV2 < 1.0E-5 Then
                                                Exit For
                                            End If

                                        Next

                                        ' Evaluated as (upper thickness found) OrElse (lower
                                        ' thickness found AndAlso lower section factor above
                                        ' MassiveIso) OrElse (the table's last temperature is
                                        ' below TempSup), because AndAlso binds tighter.
                                        If d_IsoStepTempSupAfterStepThicknessV2 > 1.0E-5 OrElse d_IsoStepTempInfAfterStepThicknessV2 > 1.0E-5 AndAlso StepTempInfAfterStepThicknessV2 > MassiveIso OrElse tabTempProductCommercial(UBound(tabTempProductCommercial)) < TempSup + 1.0E-5 Then

                                            ' TempInf becomes TempSup, capped at the table's last
                                            ' temperature. Example: TempSup 620 with a table
                                            ' ending at 600 gives TempInf 600.
                                            If tabTempProductCommercial(UBound(tabTempProductCommercial)) >= (TempSup - 1.0E-5) Then
                                                TempInf = TempSup
                                            Else
                                                TempInf = tabTempProductCommercial(UBound(tabTempProductCommercial))
                                            End If

                                            'appel de la verification pour une protection c
                                            Thickness = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(MaximumTimeSteel), CInt(TempInf), MassiveIso)
                                        Else
                                            ' When no thickness covers the member, MaxThickness
                                            ' takes the lower section factor reached. The
                                            ' out-of-scope test below compares it with MassiveIso.
                                            MaxThickness = StepTempInfAfterStepThicknessV2

                                        End If

                                    ElseIf tabTempProductCommercial(1) > TempSup Then
                                        ' The table starts above TempSup, so no thickness keeps
                                        ' the steel under its limit for this duration. TempInf
                                        ' takes the table's first temperature and Thickness stays
                                        ' -1.
                                        TempInf = tabTempProductCommercial(1)
                                        Thickness = -1.0
                                    End If

                                    ' A TempInf above TempSup counts the combination as time out
                                    ' of scope. Otherwise, a MaxThickness below MassiveIso counts
                                    ' it as section out of scope. At most one counter moves per
                                    ' combination.
                                    If TempInf > TempSup Then
                                        ind_last_TK_out_of_scope = ind_last_TK_out_of_scope + 1
                                    ElseIf MaxThickness < MassiveIso Then
                                        ind_last_Ti_out_of_scope = ind_last_Ti_out_of_scope + 1
                                    End If

                                    ' NewLine turns False once every usable combination has landed
                                    ' in the same counter. Example: with nb = 3, it becomes False
                                    ' at the third time-out-of-scope combination.
                                    NewLine = Not (ind_last_TK_out_of_scope = nb Or ind_last_Ti_out_of_scope = nb)

                                    ' Reports this combination with the thickness and temperatures
                                    ' found. Phi*MaxBC and MaxThickness carry the product limits
                                    ' into FLSsteelChecking.
                                    FLSsteelChecking(ind_ELF, ib, CDbl(Thickness), Phi * MaxBC, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, MaxThickness, NewLine, 0)
                                    ' The combination's verdict lowers CalculateOK, as for the bare steel above.
                                    CalculateOK = CalculateOK And IsCriticalOK

                                    ' A synthesis page is added only after the last combination,
                                    ' with a report, on a failure, and when every combination was
                                    ' out of scope in the same way. The integer comparisons use a
                                    ' 1e-5 tolerance but amount to equality.
                                    If CalculateOK = False AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso Abs(ind_ELF - ind_last_ELF) <= 1.0E-5 AndAlso (Abs(ind_last_TK_out_of_scope - nb) <= 1.0E-5 Or Abs(ind_last_Ti_out_of_scope - nb) <= 1.0E-5) Then
                                        SautePage()
                                        AddTitre(2, Bloc.Item("SYNTHESIS"))

                                        ' LinesA3CR receives the same verdict as short fixed text
                                        ' next to the formatted sheet line.
                                        LinesA3CR.Add("FLS VERIFICATIONS")

                                        If Abs(ind_last_TK_out_of_scope - nb) <= 1.0E-5 Then

                                            AddLigneNDC("\TW2\G" & Bloc.Item("TIMEOUTOFSCOPE") & "\g")
                                            LinesA3CR.Add("TIME OUT OF SCOPE")
                                        ElseIf Abs(ind_last_Ti_out_of_scope - nb) <= 1.0E-5 Then

                                            AddLigneNDC("\TW2\G" & Bloc.Item("SECTIONOUTOFSCOPE") & "\g")
                                            LinesA3CR.Add("SECTION OUT OF SCOPE")
                                        End If

                                    End If

                                End If

                            End If

                        Else

                            ' In thickness mode with a generic material, or with lNotThickness
                            ' set, durations are tried from Duration(6) downwards in steps of 1 to
                            ' 0. The first one whose check passes is the class reached.
                            Rmax = 6
                            ThicknessMax = 0

                            If MyFire.TypeFireProduct = Enum_TypeFireProduct.Generic Or MyFire.lNotThickness Then

                                For iR = Duration(CType(Rmax, Enum_FireResistance)) To 0 Step -1

                                    Rintermediaire = iR

                                    If Rintermediaire > 1.0E-5 Then

                                        ' At each trial duration the steel temperature uses the
                                        ' given thickness brought back to table scale by dividing
                                        ' by Phi.
                                        TempInf = Calcul_Temp(MyFire.Thickness / Phi, Rintermediaire, MyFire, MySection, MyMember.Fire.GenericMaterial)

                                    Else

                                        ' Duration 0 uses 20 as the steel temperature directly,
                                        ' without calling Calcul_Temp.
                                        TempInf = 20
                                    End If

                                    ' The same filter as in generic sizing applies. A duration is
                                    ' checked only when its temperature is at most 1 degree above
                                    ' TempSup, or at duration 0 so that a result is always
                                    ' printed. Scanning downwards, the first duration that passes
                                    ' is the longest one that passes.
                                    If TempInf <= TempSup + 1 + 1.0E-5 OrElse iR = 0 Then

                                        FLSsteelChecking(ind_ELF, iR, Rintermediaire, ThicknessMax, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, 0, True, 0)

                                        If IsCriticalOK = True Then
                                            Exit For
                                        End If
                                    End If
                                Next

                                '---------------------------------------------------------------------------------------------------------'
                                'DEFINITION OF THE FIRE CLASS PROTECTION FOR A COMMERCIAL PRODUCT AFTER DEFINITION 
                                '---------------------------------------------------------------------------------------------------------'
                            ElseIf MyFire.TypeFireProduct = Enum_TypeFireProduct.Commercial Then

                                ' Commercial product in thickness mode: this finds the longest
                                ' duration in the product's list that the given thickness covers,
                                ' then the steel temperature reached with that thickness, by
                                ' reading and interpolating the product tables.
                                Thickness_CommercialProduct = 0
                                TempCommercialProduct = 0
                                MassiveIso = Massivete(MyFire, MySection)
                                d_Iso_Intermediaire_stiff = -1

                                ' The search runs only when the given thickness reaches the
                                ' product minimum Phi*d_Iso. Otherwise d_Iso_Intermediaire_stiff
                                ' stays -1 and the fallback report below is used.
                                If Phi * d_Iso <= MyFire.Thickness + 1.0E-5 Then

                                    ' Durations are tried from longest to shortest, so the first
                                    ' accepted one is the highest class. R_RetenueDim_stiff_PI
                                    ' holds the duration being tried.
                                    For iR = UBound(TabDuration) To LBound(TabDuration) Step -1

                                        R_RetenueDim_stiff_PI = TabDuration(iR)

                                        ' This is the thickness needed at this duration to hold
                                        ' the steel at TempSup for the member's section factor.
                                        d_Iso_Intermediaire_stiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(TempSup), MassiveIso)

                                        ' When there is no such entry and the table's hottest
                                        ' temperature is still under TempSup, the lookup is
                                        ' retried at that hottest temperature.
                                        If d_Iso_Intermediaire_stiff < 1.0E-5 Then

                                            Load_DefinitionType1_TandV(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), I_OptValues, DurationsArray)

                                            If I_OptValues(UBound(I_OptValues)) <= TempSup + 1.0E-5 Then
                                                d_Iso_Intermediaire_stiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), I_OptValues(UBound(I_OptValues)), MassiveIso)
                                            End If
                                        End If

                                        ' When the member's section factor is inside this
                                        ' duration's table, the temperature column is scanned
                                        ' upwards. The scan stops at the first temperature not
                                        ' above TempSup that yields a thickness.
                                        If DurationsArray(UBound(DurationsArray)) >= MassiveIso Then

                                            For ijjj = 1 To UBound(I_OptValues)

                                                TempCommercialProduct = I_OptValues(ijjj)

                                                If TempCommercialProduct <= TempSup Then

                                                    Thickness_CommercialProduct = CSng(Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(TempCommercialProduct), MassiveIso))

                                                    If Thickness_CommercialProduct > 1.0E-5 Then
                                                        Exit For
                                                    End If

                                                End If
                                            Next

                                            ' If Phi times that thickness fits within the given
                                            ' thickness, this duration is accepted at once, with
                                            ' TempInf set to the temperature found.
                                            If Thickness_CommercialProduct > 1.0E-5 AndAlso Phi * Thickness_CommercialProduct <= MyFire.Thickness + 1.0E-5 Then

                                                d_Iso_Intermediaire_stiff = Thickness_CommercialProduct
                                                TempInf = TempCommercialProduct

                                                Exit For

                                            End If

                                        End If

                                        ' Otherwise, when the thickness from the first lookup
                                        ' fits, the tables are reloaded. The temperature reached
                                        ' with exactly the given thickness is then bracketed and
                                        ' interpolated.
                                        If d_Iso_Intermediaire_stiff > 1.0E-5 AndAlso Phi * d_Iso_Intermediaire_stiff <= MyFire.Thickness + 1.0E-5 Then

                                            Load_DefinitionType1_TandV(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), I_OptValues, DurationsArray)

                                            StepThicknessMinStiff = -1
                                            StepThicknessMaxStiff = -1

                                            ' Finds the pair of consecutive section factors that
                                            ' brackets MassiveIso, each end within 1e-5.
                                            If DurationsArray(1) <= MassiveIso + 1.0E-5 AndAlso DurationsArray(UBound(DurationsArray)) >= MassiveIso - 1.0E-5 Then
                                                For iix = 1 To UBound(DurationsArray) - 1

                                                    StepThicknessMinStiff = DurationsArray(iix)

                                                    StepThicknessMaxStiff = DurationsArray(iix + 1)

                                                    If StepThicknessMinStiff <= MassiveIso + 1.0E-5 AndAlso StepThicknessMaxStiff >= MassiveIso - 1.0E-5 Then
                                                        Exit For
                                                    End If

                                                Next

                                                StepTempInfStiff = -1
                                                StepTempSupStiff = -1
                                                StepThicknessInfStiff = -1
                                                StepThicknessSupStiff = -1

                                                If StepThicknessMinStiff > 1.0E-5 And StepThicknessMaxStiff > 1.0E-5 Then

                                                    ' Walks consecutive temperature pairs. It reads the
                                                    ' thickness at the lower temperature for the upper
                                                    ' section factor, and at the upper temperature for
                                                    ' the lower section factor.
                                                    For iixx = 1 To UBound(I_OptValues) - 1

                                                        StepTempInfStiff = I_OptValues(iixx)
                                                        StepTempSupStiff = I_OptValues(iixx + 1)

                                                        StepThicknessInfStiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(StepTempInfStiff), StepThicknessMaxStiff)
                                                        StepThicknessSupStiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(StepTempSupStiff), StepThicknessMinStiff)

                                                        ' The walk stops when the lower-temperature
                                                        ' thickness is at least the given thickness, and the
                                                        ' upper one is either equal to it or clearly below
                                                        ' the given thickness. An upper value matching the
                                                        ' given thickness within 1e-5 lets the walk continue
                                                        ' to the next pair.
                                                        If StepThicknessInfStiff > 1.0E-5 AndAlso StepThicknessSupStiff > 1.0E-5 AndAlso Phi * StepThicknessInfStiff >= MyFire.Thickness - 1.0E-5 Then

                                                            If Abs(StepThicknessInfStiff - StepThicknessSupStiff) <= 1.0E-5 OrElse Phi * StepThicknessSupStiff - MyFire.Thickness <= 1.0E-5 Then

                                                                If Abs(StepThicknessInfStiff - StepThicknessSupStiff) <= 1.0E-5 Then
                                                                    Exit For
                                                                ElseIf Abs(Phi * StepThicknessSupStiff - MyFire.Thickness) > 1.0E-5 Then
                                                                    Exit For
                                                                End If

                                                            End If
                                                        End If
                                                    Next

                                                End If

                                                ' With a bracket found at or below TempSup, both
                                                ' thicknesses are re-read at MassiveIso itself, and
                                                ' TempInf is taken from the bracket's temperatures.
                                                If StepTempInfStiff > 1.0E-5 AndAlso StepTempInfStiff <= TempSup + 1.0E-5 AndAlso StepThicknessInfStiff > 1.0E-5 AndAlso StepThicknessSupStiff > 1.0E-5 Then

                                                    TempInf = 20

                                                    StepThicknessInfStiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(StepTempInfStiff), MassiveIso)
                                                    StepThicknessSupStiff = Load_DefinitionType1_Thickness(i_Protection, MyMember.Fire.CommercialProduct.Name, CInt(R_RetenueDim_stiff_PI), CInt(StepTempSupStiff), MassiveIso)

                                                    ' The given thickness must lie between the two
                                                    ' re-read thicknesses, upper at or below and lower
                                                    ' at or above, each within 1e-5.
                                                    If Phi * StepThicknessSupStiff <= MyFire.Thickness + 1.0E-5 AndAlso Phi * StepThicknessInfStiff >= MyFire.Thickness - 1.0E-5 Then

                                                        ' When the lower thickness matches the given one,
                                                        ' TempInf is the lower temperature. If both
                                                        ' thicknesses coincide, it is the smaller of the two
                                                        ' temperatures.
                                                        If Phi * StepThicknessInfStiff < MyFire.Thickness + 1.0E-5 Then

                                                            ' On the shortest duration of the list, the lower
                                                            ' thickness becomes MaxBC, the bound later passed as
                                                            ' Phi*MaxBC.
                                                            If iR = LBound(TabDuration) Then
                                                                MaxBC = StepThicknessInfStiff
                                                            End If

                                                            If Abs(StepThicknessSupStiff - StepThicknessInfStiff) <= 1.0E-5 Then
                                                                TempInf = Min(StepTempSupStiff, StepTempInfStiff)
                                                            Else
                                                                TempInf = StepTempInfStiff
                                                            End If

                                                        ElseIf Abs(Phi * StepThicknessInfStiff - MyFire.Thickness) <= 1.0E-5 Then
                                                            ' An exact match with the lower or the upper
                                                            ' thickness takes that end's temperature, without
                                                            ' interpolation.
                                                            TempInf = StepTempInfStiff
                                                        ElseIf Abs(Phi * StepThicknessSupStiff - MyFire.Thickness) <= 1.0E-5 Then
                                                            TempInf = StepTempSupStiff
                                                        ElseIf StepTempSupStiff > 1.0E-5 Then

                                                            If Abs(StepThicknessSupStiff - StepThicknessInfStiff) <= 1.0E-5 Then
                                                                TempInf = Max(StepTempSupStiff, StepTempInfStiff)
                                                            Else
                                                                ' Otherwise the temperature is interpolated linearly
                                                                ' in thickness. Example with Phi 1: 500 °C at 20 and
                                                                ' 550 °C at 15, with a given 18, gives 500 + 50 ×
                                                                ' (18 - 20)/(15 - 20) = 520.
                                                                TempInf = StepTempInfStiff + (StepTempSupStiff - StepTempInfStiff) * (MyFire.Thickness / Phi - StepThicknessInfStiff) / (StepThicknessSupStiff - StepThicknessInfStiff)
                                                            End If

                                                        End If

                                                        ' The duration is accepted, and the duration loop
                                                        ' left, once the temperature found is no hotter than
                                                        ' TempSup.
                                                        If TempInf <= TempSup + 1.0E-5 Then
                                                            Exit For
                                                        End If
                                                    End If

                                                ElseIf Abs(StepThicknessInfStiff - StepThicknessSupStiff) <= 1.0E-5 AndAlso Abs(Phi * StepThicknessInfStiff - MyFire.Thickness) <= 1.0E-5 Then

                                                    ' When both thicknesses equal each other and the
                                                    ' given thickness, TempInf becomes TempSup as soon
                                                    ' as the temperature column has any entry not above
                                                    ' TempSup, and the duration is accepted.
                                                    For iii = UBound(I_OptValues) To 1 Step -1
                                                        If I_OptValues(iii) <= TempSup Then
                                                            TempInf = TempSup
                                                            Exit For
                                                        End If
                                                    Next

                                                    If TempInf <= TempSup + 1.0E-5 Then
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next

                                    '---------------------------------------------------------------------------------------------------------'
                                    ' LOOKING FOR CLASS PROTECTION SATISFYING BY RETAINED PRODUCT THICKNESS AFTER STEP 1
                                    '---------------------------------------------------------------------------------------------------------'
                                    If Abs(iR - Abs(iR)) <= 1.0E-5 AndAlso d_Iso_Intermediaire_stiff > 1.0E-5 AndAlso Phi * d_Iso_Intermediaire_stiff <= MyFire.Thickness + 1.0E-5 Then

                                        ' After a completed For loop, iR ends one below LBound,
                                        ' i.e. -1 for these zero-based arrays, so iR - Abs(iR) is
                                        ' -2. The test therefore passes only when the loop was
                                        ' left by Exit For. This call reports the accepted
                                        ' duration with Phi times the product thickness found.
                                        FLSsteelChecking(ind_ELF, CInt(R_RetenueDim_stiff_PI), R_RetenueDim_stiff_PI, Phi * MaxBC, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, 0, False, CSng(Phi * Thickness_CommercialProduct))

                                    Else
                                        ' Fallback when no duration was accepted: the report uses
                                        ' duration 0, thickness -1 and the table's first
                                        ' temperature as TempInf.
                                        TempInf = I_OptValues(1)

                                        FLSsteelChecking(ind_ELF, 0, -1, Phi * MaxBC, MyMember, MySection, MyFire, dlamb, TempSup, TempInf, IsCriticalOK, NiveauNDC, CalculateOK, tabTemperatureCriticalSteel, ind_first_ELF, ind_last_ELF, tabTemperatureBeg, tabTemperatureEnd, ind_Combinaison, tabTemperatureCriticalSteelReference, ColMax, 0, False, CSng(Phi * Thickness_CommercialProduct))

                                    End If
                                End If
                            End If

                        End If
                    End If
                Next

            End If

            '*****************************************************************************************************************************************'
            'CALCULATIONS FOR ELF COMBINATION IN THE ENCASED SECTION
            '*****************************************************************************************************************************************'

        ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased Then

            ' These are the minimum dimensions read from Dim_min_full, printed ×1000 in mm. b, a
            ' and u make up option A; h, e and s make up option B.
            Dim Dm_b_mm As Double
            Dim Dm_h_mm As Double
            Dim Dm_a_mm As Double
            Dim Dm_e_mm As Double
            Dim Dm_u_mm As Double
            Dim Dm_s_mm As Double

            ' This branch loads the labels without testing Solve. Its title is therefore written
            ' even when no combination is usable.
            Dim FLSFile = New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCFLS") : FLSFile.CreationBloc(Bloc)

            If NiveauNDC <> Enum_NiveauDetailNDC.None Then

                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                    SautePage()
                    AddTitre(1, Bloc.Item("FIRE"))
                End If
            End If

            ' Slenderness limit: a column longer than 30 times its smaller outer dimension is out
            ' of range. Example: bc 0.3 and hc 0.4 give 9 m, so a 10 m column stops here.
            If IsGreater(MyMember.Length, 30 * Min(MyMember.CompositeSection.bc, MyMember.CompositeSection.hc)) Then

                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                        AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                        ' The report names whichever of bc and hc is smaller, the one that sets
                        ' the limit.
                        If IsSmaller(MyMember.CompositeSection.bc, MyMember.CompositeSection.hc) Then

                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\= = " & Format(MyMember.CompositeSection.bc * 1000, 0) & " mm")

                            AddLigneNDC(TABW2 & Bloc.Item("COLUMNHEIGHT") & "\T60\IL\i\= = \G" & Format(MyMember.Length * 1000, 0) & " mm\g > 30 \Ib\i\-c\= => \I" & Bloc.Item("NOSATISFIED") & "\i\=")
                        Else

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\= = " & Format(MyMember.CompositeSection.hc * 1000, 0) & " mm")

                            AddLigneNDC(TABW2 & Bloc.Item("COLUMNHEIGHT") & "\T60\IL\i\= = \G" & Format(MyMember.Length * 1000, 0) & " mm\g > 30 \Ih\i\-c\= => \I" & Bloc.Item("NOSATISFIED") & "\i\=")

                        End If

                    End If

                End If
                ' The sub leaves without touching IsSatisfied or CalculateOK, so the caller must
                ' read lOutOfRange.
                lOutOfRange = True
                Exit Sub

            End If

            '----------------------------------------------------------------------------------------------------------'
            ' DEFINITION OF THE FIRE PROTECTION & THE MANUFACTURING DATA
            '----------------------------------------------------------------------------------------------------------'

            If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                ' In resistance mode the requested class from Duration is stored in the ByRef
                ' period. It is the first argument of every Dim_min_full lookup; the other two
                ' arguments select the value within the table.
                period = Duration(MyFire.ind_Resistance)

                Dm_b_mm = Dim_min_full(period, 1, 1)
                Dm_h_mm = Dim_min_full(period, 1, 2)
                Dm_a_mm = Dim_min_full(period, 2, 1)
                Dm_e_mm = Dim_min_full(period, 2, 2)
                Dm_u_mm = Dim_min_full(period, 3, 1)
                Dm_s_mm = Dim_min_full(period, 3, 2)

                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then

                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            AddTitre(2, Bloc.Item("OPTIONS"))
                            AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                            AddLigneNDC("\TW2\G" & Bloc.Item("MINDIMENSIONS") & "\g")

                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60\GR" & period & "\g")

                            Select Case MyFire.ElementPosition
                                Case Enum_ElementPosition.ColumnTopStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                Case Enum_ElementPosition.ColumnIntermediateStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                Case Else
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                            End Select

                            SauteLigne()

                            ' Labels longer than 109 characters are split onto two lines at a
                            ' space.
                            If Bloc.Item("LENGTHTABFULLY").Length <= 109 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABFULLY") & "\g")

                            Else
                                Dim strOption As String = Bloc.Item("LENGTHTABFULLY")
                                Dim strOption2 As String = String.Empty
                                Dim r As Integer = 0
RETRY:
                                ' The label is cut repeatedly at its last space until the cut
                                ' position is 109 or less, and strOption2 is the rest of the
                                ' original label after that space. Example: a 150-character label
                                ' with spaces at 100 and 120 is cut at 120, then at 100, giving
                                ' 100 characters and then the remaining 49 on a second line.
                                r = strOption.LastIndexOf(VB.Space(1))

                                strOption = strOption.Substring(0, r)
                                strOption2 = Bloc.Item("LENGTHTABFULLY").Substring(r + 1)

                                If r > 109 Then
                                    GoTo RETRY
                                End If

                                If Not strOption2 = String.Empty Then

                                    AddLigneNDC("\TW2\G" & strOption & vbNewLine & strOption2 & "\g")
                                Else
                                    AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABFULLY") & "\g")
                                End If
                            End If

                            SauteLigne()

                            AddTitre(2, Bloc.Item("MINISIZE"))

                            AddTitre(3, Bloc.Item("OPTIONA"))
                            ' Option A prints b with a and u, and option B prints h with e and s.
                            ' Each is a complete set of minima the section can satisfy.
                            AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\-c\= " & Bloc.Item("AND") & "\I b\i\-c\=\T68>= " & Format(Dm_b_mm * 1000, 0) & " mm")
                            AddLigneNDC(TABW2 & Bloc.Item("MINIENCASE") & "\T60\Ic\i\=\T68>= " & Format(Dm_a_mm * 1000, 0) & " mm")
                            AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(Dm_u_mm * 1000, 0) & " mm")

                            AddTitre(3, Bloc.Item("OPTIONB"))
                            AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\-c\= " & Bloc.Item("AND") & "\I b\i\-c\=\T68>= " & Format(Dm_h_mm * 1000, 0) & " mm")
                            AddLigneNDC(TABW2 & Bloc.Item("MINIENCASE") & "\T60\Ic\i\=\T68>= " & Format(Dm_e_mm * 1000, 0) & " mm")
                            AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(Dm_s_mm * 1000, 0) & " mm")

                        End If

                    End If
                    ' The verification title follows the options, under the same Perso rule used
                    ' for the steel branch.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                            AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))

                        End If
                    End If
                End If

                ' These buffers are filled by FireLoadLevel_CompositeSection. The largest of the
                ' eleven TempPart values is printed as the combination's load level.
                Dim TempPart(10) As Double
                Dim facto As Single = -1
                Dim FireCombi(10) As Integer
                Dim Tab_Facto(10) As Double
                Dim Key_facteurl(10) As Short
                ' tabTempSteel has one slot per combination. facto keeps the smallest of these
                ' load levels and starts from the -1 sentinel.
                Dim tabTempSteel(MyMember.CombinaisonsELF.Count) As Double

                Dim legend As String = ""

                ' LimVar ends True only if every combination's LimProf came back True. A single
                ' False sends the member to CalculateOK = False without the dimension check.
                Dim LimVar As Boolean = True

                Dim LimProf As Boolean = True

                For ind_ELF = 0 To MyMember.CombinaisonsELF.Count - 1

                    If MyMember.CombinaisonsELF(ind_ELF).IsChecked Then
                        If MyMember.CombinaisonsELF(ind_ELF).CheckIfNoForces = False Then

                            tabTempSteel(ind_ELF) = 0
                            ' Computes the load-level values and LimProf for this combination's
                            ' load case over the member length.
                            FireLoadLevel_CompositeSection(MyMember, MyMember.CombinaisonsELF(ind_ELF).LoadCase, ind_ELF, MyMember.Length, TempPart, FireCombi, Tab_Facto, LimProf)

                            If LimVar = True AndAlso LimProf = True Then
                                LimVar = True
                            Else
                                LimVar = False
                            End If

                            ' The legend and the maximum load level are built only when this
                            ' combination's detail will be printed.
                            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF.Item(ind_ELF).IsSelected <> False) Then
                                legend = String.Empty
                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF), 0)

                                If FcoefELF <> 1.0 Then
                                    legend &= Format(FcoefELF, "0.00")
                                End If

                                ' The permanent action always appears as "G", prefixed by its
                                ' coefficient unless the coefficient is 1.0.
                                legend &= "G"

                                ' Coefficients beyond index 0 are variable actions. The basic live
                                ' load comes first, then every other case with a non-zero
                                ' coefficient, each preceded by "+" and by its coefficient unless
                                ' that is 1.0. Example: 1.0 for G, 0.5 for the basic live load Q1
                                ' and 0.3 for Q2 give "Name = G+0.50Q1+0.30Q2".
                                If MyMember.CombinaisonsELF(ind_ELF).Coefficients.GetUpperBound(0) > 0 Then

                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF), MyMember.CombinaisonsELF(ind_ELF).BasicLiveLoad)

                                    If Abs(FcoefELF) > 0.0 Then
                                        If legend <> String.Empty Then legend &= "+"

                                        If FcoefELF <> 1.0 Then
                                            legend &= Format(FcoefELF, "0.00")
                                        End If
                                        legend &= MyMember.LoadCases(MyMember.CombinaisonsELF(ind_ELF).BasicLiveLoad).Notation

                                    End If

                                    ' The loop skips BasicLiveLoad because that case was already
                                    ' added ahead of the others.
                                    For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELF).Coefficients.GetUpperBound(0)
                                        FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF), ind_cases)
                                        If ind_cases <> MyMember.CombinaisonsELF(ind_ELF).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.0 Then

                                            If legend <> String.Empty Then legend &= "+"

                                            If FcoefELF <> 1.0 Then
                                                legend &= Format(FcoefELF, "0.00")
                                            End If

                                            legend &= MyMember.LoadCases(ind_cases).Notation

                                        End If

                                    Next
                                End If

                                legend = MyMember.CombinaisonsELF(ind_ELF).Name & " = " & legend

                                ' The load level of the combination is the largest of the eleven
                                ' values.
                                For i As Integer = 0 To 10

                                    tabTempSteel(ind_ELF) = Max(tabTempSteel(ind_ELF), TempPart(i))

                                Next

                            End If

                            ' facto tracks the smallest load level over all combinations. Since it
                            ' is the minimum, a value above 1 means every combination exceeds 1,
                            ' and the load warning is printed after the loop.
                            If facto = -1 Then
                                facto = CSng(tabTempSteel(ind_ELF))
                            Else
                                facto = CSng(Min(facto, tabTempSteel(ind_ELF)))
                            End If

                            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELF).IsSelected <> False Then

                                    AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & legend)
                                    ' When LimProf is False, the LAMBDALIM message replaces the
                                    ' load-level line.
                                    If LimProf = True Then
                                        AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(tabTempSteel(ind_ELF), "0.000", 1.0, "0.0", 1.0, ""))
                                    Else

                                        AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")

                                    End If

                                End If
                            End If

                        End If
                    End If

                Next

                If LimVar = True Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                            SauteLigne()
                            If facto > 1 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("LOADWARNING") & "\g")
                                SauteLigne()
                            End If

                        End If
                    End If

                    ' Checks the member against both minimum-dimension options for the requested
                    ' period. CalculateOK receives the result.
                    FLSfullencaseChecking(MyMember, MyFire, period, Dm_b_mm, Dm_a_mm, Dm_u_mm, Dm_h_mm, Dm_e_mm, Dm_s_mm, CalculateOK, NiveauNDC)

                Else
                    ' One combination beyond the LimProf limit fails the member without a
                    ' dimension check.
                    CalculateOK = False
                End If

            Else

                '******************************************************'
                ' DEFINITION OF THE MINIMAL THICKNESS
                '******************************************************'

                Dim ibegin As Integer
                Dim iend As Integer
                ' Thickness mode tries classes from Duration(6) down to Duration(1) and stops at
                ' the first one FLSfullencaseChecking accepts. period then holds the highest
                ' satisfied class, or Duration(1) when none passes.
                ibegin = 6
                iend = 1

                If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                        AddTitre(2, Bloc.Item("OPTIONS"))

                        AddLigneNDC(TABW2 & Bloc.Item("DIMENSIONS"))
                        AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")

                        Select Case MyFire.ElementPosition
                            Case Enum_ElementPosition.ColumnTopStorey
                                AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                            Case Enum_ElementPosition.ColumnIntermediateStorey
                                AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                            Case Else
                                AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                        End Select

                        SauteLigne()

                        ' This is the same two-line wrap at 109 characters, applied to both
                        ' explanatory labels of this mode.
                        If Bloc.Item("LENGTHTABFULLY").Length <= 109 Then
                            AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABFULLY") & "\g")
                        Else
                            Dim strOption As String = Bloc.Item("LENGTHTABFULLY")
                            Dim strOption2 As String = String.Empty
                            Dim r As Integer = 0
RETRY1:
                            r = strOption.LastIndexOf(VB.Space(1))

                            strOption = strOption.Substring(0, r)
                            strOption2 = Bloc.Item("LENGTHTABFULLY").Substring(r + 1)

                            If r > 109 Then
                                GoTo RETRY1
                            End If

                            If Not strOption2 = String.Empty Then

                                AddLigneNDC("\TW2\G" & strOption & vbNewLine & strOption2 & "\g")
                            Else
                                AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABFULLY") & "\g")
                            End If
                        End If

                        SauteLigne()

                        If Bloc.Item("MININSFULLY").Length <= 109 Then
                            AddLigneNDC("\TW2\G" & Bloc.Item("MININSFULLY") & "\g")
                        Else
                            Dim strOption As String = Bloc.Item("MININSFULLY")
                            Dim strOption2 As String = String.Empty
                            Dim r As Integer = 0
RETRY2:
                            r = strOption.LastIndexOf(VB.Space(1))

                            strOption = strOption.Substring(0, r)
                            strOption2 = Bloc.Item("MININSFULLY").Substring(r + 1)

                            If r > 109 Then
                                GoTo RETRY2
                            End If

                            If Not strOption2 = String.Empty Then

                                AddLigneNDC("\TW2\G" & strOption & vbNewLine & strOption2 & "\g")
                            Else
                                AddLigneNDC("\TW2\G" & Bloc.Item("MININSFULLY") & "\g")
                            End If
                        End If

                        SauteLigne()

                    End If
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                        AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))

                    End If
                End If

                ' The buffers are separate from those of the resistance branch but are filled the
                ' same way.
                Dim TempPart_PI(10) As Double
                Dim facto_PI As Single = -1
                Dim FireCombi_PI(10) As Integer
                Dim Tab_Facto_PI(10) As Double
                Dim Key_facteurl_PI(10) As Short
                Dim tabTempSteel_PI(MyMember.CombinaisonsELF.Count) As Double

                Dim legend_PI As String = ""
                Dim LimVar_PI As Boolean = True
                Dim LimProf_PI As Boolean = True

                For ind_ELF_PI = 0 To MyMember.CombinaisonsELF.Count - 1

                    If MyMember.CombinaisonsELF(ind_ELF_PI).IsChecked Then
                        If MyMember.CombinaisonsELF(ind_ELF_PI).CheckIfNoForces = False Then

                            tabTempSteel_PI(ind_ELF_PI) = 0
                            ' The load level and LimProf are computed here exactly as in
                            ' resistance mode.
                            FireLoadLevel_CompositeSection(MyMember, MyMember.CombinaisonsELF(ind_ELF_PI).LoadCase, ind_ELF_PI, MyMember.Length, TempPart_PI, FireCombi_PI, Tab_Facto_PI, LimProf_PI)
                            LimVar_PI = LimVar_PI AndAlso LimProf_PI

                            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF.Item(ind_ELF_PI).IsSelected <> False) Then
                                legend_PI = String.Empty
                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF_PI), 0)

                                If FcoefELF <> 1.0 Then
                                    legend_PI &= Format(FcoefELF, "0.00")
                                End If

                                legend_PI &= "G"

                                ' The legend is built as in resistance mode, except that
                                ' coefficients up to 1e-5 in size are treated as absent.
                                If MyMember.CombinaisonsELF(ind_ELF_PI).Coefficients.GetUpperBound(0) > 0 Then
                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF_PI), MyMember.CombinaisonsELF(ind_ELF_PI).BasicLiveLoad)

                                    If Abs(FcoefELF) > 0.00001 Then
                                        If legend_PI <> String.Empty Then legend_PI &= "+"

                                        If FcoefELF <> 1.0 Then
                                            legend_PI &= Format(FcoefELF, "0.00")
                                        End If

                                        legend_PI &= MyMember.LoadCases(MyMember.CombinaisonsELF(ind_ELF_PI).BasicLiveLoad).Notation

                                    End If

                                    For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELF_PI).Coefficients.GetUpperBound(0)
                                        FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELF_PI), ind_cases)
                                        If ind_cases <> MyMember.CombinaisonsELF(ind_ELF_PI).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.00001 Then

                                            If legend_PI <> String.Empty Then legend_PI &= "+"

                                            If FcoefELF <> 1.0 Then
                                                legend_PI &= Format(FcoefELF, "0.00")
                                            End If

                                            legend_PI &= MyMember.LoadCases(ind_cases).Notation

                                        End If

                                    Next
                                End If

                                legend_PI = MyMember.CombinaisonsELF(ind_ELF_PI).Name & " = " & legend_PI

                                For i As Integer = 0 To 10

                                    tabTempSteel_PI(ind_ELF_PI) = Max(tabTempSteel_PI(ind_ELF_PI), TempPart_PI(i))

                                Next
                            End If

                            ' facto_PI keeps the smallest load level over the combinations and is
                            ' compared with 1 after the loop.
                            If facto_PI = -1 Then
                                facto_PI = CSng(tabTempSteel_PI(ind_ELF_PI))
                            Else
                                facto_PI = CSng(Min(facto_PI, tabTempSteel_PI(ind_ELF_PI)))
                            End If

                            If NiveauNDC <> Enum_NiveauDetailNDC.None And NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                ' Unlike the resistance branch, this heading test uses the
                                ' member-wide ind_ELFSelected rather than the combination's own
                                ' IsSelected.
                                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                                    AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & legend_PI)

                                    If LimProf_PI = True Then
                                        AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(tabTempSteel_PI(ind_ELF_PI), "0.000", 1.0, "0.0", 1.0, ""))
                                    Else

                                        AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")

                                    End If
                                End If
                            End If

                        End If
                    End If

                Next

                If LimVar_PI = True Then

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then

                            SauteLigne()
                            If facto_PI > 1 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("LOADWARNING") & "\g")
                                SauteLigne()
                            End If

                        End If
                    End If

                    ' This is the class search described above. Dim_min_full is re-read for each
                    ' trial period, and CalculateOK from the last call decides the exit.
                    For ind_R As Integer = ibegin To iend Step -1

                        period = Duration(CType(ind_R, Enum_FireResistance))

                        Dm_b_mm = Dim_min_full(period, 1, 1)
                        Dm_h_mm = Dim_min_full(period, 1, 2)
                        Dm_a_mm = Dim_min_full(period, 2, 1)
                        Dm_e_mm = Dim_min_full(period, 2, 2)
                        Dm_u_mm = Dim_min_full(period, 3, 1)
                        Dm_s_mm = Dim_min_full(period, 3, 2)

                        FLSfullencaseChecking(MyMember, MyFire, period, Dm_b_mm, Dm_a_mm, Dm_u_mm, Dm_h_mm, Dm_e_mm, Dm_s_mm, CalculateOK, NiveauNDC)

                        If CalculateOK Then
                            Exit For
                        End If

                    Next

                Else
                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso ind_ELFSelected <> False Then
                            SauteLigne()
                            If facto_PI > 1 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                                SauteLigne()
                            End If
                        End If
                    End If
                    ' Reaching the LimProf limit fails the member, and no class is searched.
                    CalculateOK = False
                End If
            End If

            '******************************************************************************************************************************************************
            'CHECKING FOR ELF COMBINATION IN THE PARTIALLY ENCASED SECTION
            '******************************************************************************************************************************************************
        ElseIf MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then

            '----------------------------------------------------------------------------------------------------------'
            ' INITIALIZATION OF VARIABLES
            '----------------------------------------------------------------------------------------------------------'

            Dim MaxTempC() As Double = New Double(12) {-1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1}
            ' These are per-period work buffers for the simplified checks, shared across
            ' combinations; -1 marks slots not yet filled.
            Dim ind_CombiC(12) As Integer

            ' The partially encased work runs only when a combination is usable.
            If Solve Then

                ' The R_First_* values carry the class found for one combination into the next
                ' combination's calls. The _YY and _ZZ sets hold the governing combination indices
                ' and Gamma values the synthesis prints.
                Dim R_First_Tab As Integer = 0
                Dim ind_ELF_Tab As Integer = 0
                Dim LoadLevel_Tab As Double = -1
                Dim R_First_YY As Integer = 0
                Dim period_YY As Integer = 0
                Dim ind_ELF_N_YY As Integer = 0
                Dim ind_ELF_B_YY As Integer = 0
                Dim ind_ELF_MN_YY As Integer = 0
                Dim Gamma_N_YY As Double = 0
                Dim Gamma_B_YY As Double = 0
                Dim Gamma_MN_YY As Double = 0
                Dim MaxTempC_YY() As Double = New Double(12) {-1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1}
                Dim R_First_ZZ As Integer = 0
                Dim period_ZZ As Integer = 0
                Dim ind_ELF_N_ZZ As Integer = 0
                Dim ind_ELF_B_ZZ As Integer = 0
                Dim ind_ELF_MN_ZZ As Integer = 0
                Dim Gamma_N_ZZ As Double = 0
                Dim Gamma_B_ZZ As Double = 0
                Dim Gamma_MN_ZZ As Double = 0
                Dim MaxTempC_ZZ() As Double = New Double(12) {-1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1}
                Dim LimProf_C As Boolean = True
                Dim LimVar_C As Boolean = True
                Dim ELCourant As cls_LoadCase = Nothing

                Dim AxialForce As Double
                Dim MomentMax As Double
                Dim MomentMax_zz As Double
                Dim AsAc As Double
                Dim TabResults(,) As Double
                Dim strCombinaison As String
                Dim ind_ELFC As Integer

                ' Finds the first usable combination with a non-zero moment. Its axial force and
                ' largest absolute moment choose the method. If no combination has a moment, the
                ' values of the last usable combination remain.
                For ind_ELFC = ind_first_ELF To ind_last_ELF
                    If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then
                        ' SectionsDefinition and InternalForces are called on the load case before
                        ' its AxialForce, Mmax and Mmin are read.
                        ELCourant = MyMember.CombinaisonsELF(ind_ELFC).LoadCase
                        ELCourant.SectionsDefinition(MyMember)
                        ELCourant.InternalForces(MyMember)
                        AxialForce = ELCourant.AxialForce
                        MomentMax = Max(Abs(ELCourant.Mmax), Abs(ELCourant.Mmin))
                        If MomentMax > 1.0E-5 Then
                            Exit For
                        End If
                    End If
                Next

                ' A positive axial force together with a non-zero moment selects the tabulated
                ' method. Anything else selects the simplified method. The choice is written back
                ' to MyFire.Method and stays there after this sub.
                If AxialForce > 1.0E-5 AndAlso Abs(MomentMax) > 1.0E-5 Then
                    MyFire.Method = Enum_FireCalculationMethod.Tablulated
                Else
                    MyFire.Method = Enum_FireCalculationMethod.Simplified
                End If

                ' When the method's integer value is 1, the first non-zero moment about the zz
                ' axis is also found. MomentMax_zz later selects the option text of the simplified
                ' method.
                If Abs(CInt(MyFire.Method)) = 1 Then
                    For ind_ELFC = ind_first_ELF To ind_last_ELF
                        If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then
                            ELCourant = MyMember.CombinaisonsELF(ind_ELFC).LoadCase
                            ELCourant.SectionsDefinition(MyMember)
                            ELCourant.InternalForces_zz(MyMember)
                            MomentMax_zz = Max(Abs(ELCourant.Mmax_zz), Abs(ELCourant.Mmin_zz))
                            If MomentMax_zz > 1.0E-5 Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                Dim FLSFile_PARTENCASED = New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCFLS") : FLSFile_PARTENCASED.CreationBloc(Bloc)

                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                        SautePage()
                        AddTitre(1, Bloc.Item("FIRE"))
                    End If
                End If

                AsAc = MyMember.CompositeSection.As_Ac()
                If IsSmaller(AsAc, 0.01) Then
                    AsAc = 0.01
                End If
                If IsGreater(AsAc, 0.06) Then
                    AsAc = 0.06
                End If

                ' The tabulated method applies the length and thickness-ratio limits first, then
                ' branches on the steel grade.
                If MyFire.Method = Enum_FireCalculationMethod.Tablulated Then

                    ' This warning prints only when the length and ratio limits hold but the steel
                    ' grade is none of S235, S275 and S355. Those results are then called
                    ' indicative.
                    If Not IsGreater(MyMember.Length, 30 * Min(MySection.Bf, MySection.Ht)) AndAlso Not IsSmaller(MySection.Tw / MySection.Tf, 0.5) AndAlso IsNuanceDifferent(MyMember.CompositeSection.Section, "S235") AndAlso IsNuanceDifferent(MyMember.CompositeSection.Section, "S275") AndAlso IsNuanceDifferent(MyMember.CompositeSection.Section, "S355") AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                            AddLigneNDC("\TW2\G" & Bloc.Item("WARNING") & " " & Bloc.Item("OUTOFSCOPECOLUMN") & "\g")
                            AddLigneNDC("\TW2\G" & Bloc.Item("INDICATIVERESULTS") & "\g")
                        End If
                    End If

                    ' The same 30-times slenderness limit as for fully encased members, measured
                    ' here with Bf and Ht.
                    If IsGreater(MyMember.Length, 30 * Min(MySection.Bf, MySection.Ht)) Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                If IsSmaller(MySection.Bf, MySection.Ht) Then
                                    AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\= = " & Format(MySection.Bf * 1000, 0) & " mm")
                                    AddLigneNDC(TABW2 & Bloc.Item("COLUMNHEIGHT") & "\T60\IL\i\= = \G" & Format(MyMember.Length * 1000, 0) & " mm\g > 30 \Ib\i\-c\= => \I" & Bloc.Item("NOSATISFIED") & "\i\=")
                                Else
                                    AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\= = " & Format(MySection.Ht * 1000, 0) & " mm")
                                    AddLigneNDC(TABW2 & Bloc.Item("COLUMNHEIGHT") & "\T60\IL\i\= = \G" & Format(MyMember.Length * 1000, 0) & " mm\g > 30 \Ih\i\-c\= => \I" & Bloc.Item("NOSATISFIED") & "\i\=")
                                End If
                            End If
                        End If
                        lOutOfRange = True
                        Exit Sub
                    End If

                    ' A web-to-flange thickness ratio tw/tf below 0.5 is out of range. Example: tw
                    ' 8 with tf 20 gives 0.4.
                    If IsSmaller(MySection.Tw / MySection.Tf, 0.5) Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                                AddLigneNDC(TABW2 & Bloc.Item("NOTHICKNESSRATIO"))
                            End If
                        End If
                        lOutOfRange = True
                        Exit Sub
                    End If

                    ' TabResults has one row per combination index and 11 columns. The synthesis
                    ' reads column 3 as the class, 1 as the load-level limit, 4 as the
                    ' thickness-ratio limit, 5 as the depth and width minimum, 6 as the axis
                    ' distance and 7 as the rebar ratio.
                    TabResults = New Double(ind_last_ELF, 10) {}

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            AddTitre(2, Bloc.Item("OPTIONS"))
                            ' The "bending about y, tabulated" line prints only for members inside
                            ' the limits whose grade is one of the three listed.
                            If Not IsGreater(MyMember.Length, 30 * Min(MySection.Bf, MySection.Ht)) AndAlso Not IsSmaller(MySection.Tw / MySection.Tf, 0.5) Then
                                If Not IsNuanceDifferent(MyMember.CompositeSection.Section, "S235") OrElse Not IsNuanceDifferent(MyMember.CompositeSection.Section, "S275") OrElse Not IsNuanceDifferent(MyMember.CompositeSection.Section, "S355") Then
                                    AddLigneNDC("\TW2\G" & Bloc.Item("BENDINGY") & " " & Bloc.Item("TABULATED") & "\g")
                                End If
                            End If
                        End If
                    End If

                    ' For any other grade, lOutOfRange is set, but each combination is still
                    ' checked and printed by the tabulated method and by both simplified checks. A
                    ' synthesis of all three follows. This path leaves with Exit Sub, so
                    ' IsSatisfied is not changed.
                    If IsNuanceDifferent(MyMember.CompositeSection.Section, "S235") AndAlso IsNuanceDifferent(MyMember.CompositeSection.Section, "S275") AndAlso IsNuanceDifferent(MyMember.CompositeSection.Section, "S355") Then

                        If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                                AddLigneNDC(TABW2 & Bloc.Item("NOSTEELFIRECASE"))
                            End If
                        End If

                        lOutOfRange = True

                        ' In resistance mode period is the requested class. In design mode it is
                        ' overwritten by every class tried below.
                        If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                            period = Duration(MyFire.ind_Resistance)
                        End If

                        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                                If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                                    AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                                    AddLigneNDC("\TW2\G" & Bloc.Item("MINDIMENSIONS") & "\g")
                                    AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60\GR" & period & "\g")
                                Else
                                    AddLigneNDC(TABW2 & Bloc.Item("DIMENSIONS"))
                                    AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")
                                End If

                                Select Case MyFire.ElementPosition
                                    Case Enum_ElementPosition.ColumnTopStorey
                                        AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                    Case Enum_ElementPosition.ColumnIntermediateStorey
                                        AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                    Case Else
                                        AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                                End Select

                                SauteLigne()

                                If Bloc.Item("LENGTHTABPART").Length <= 109 Then
                                    AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABPART") & "\g")
                                Else
                                    Dim strOption As String = Bloc.Item("LENGTHTABPART")
                                    Dim strOption2 As String = String.Empty
                                    Dim r As Integer = 0
RETRY3:
                                    r = strOption.LastIndexOf(VB.Space(1))

                                    strOption = strOption.Substring(0, r)
                                    strOption2 = Bloc.Item("LENGTHTABPART").Substring(r + 1)

                                    If r > 109 Then
                                        GoTo RETRY3
                                    End If

                                    If Not strOption2 = String.Empty Then
                                        AddLigneNDC("\TW2\G" & strOption & vbNewLine & strOption2 & "\g")
                                    Else
                                        AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABPART") & "\g")
                                    End If

                                    SauteLigne()
                                End If
                            End If

                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details Then
                                AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))
                            End If
                        End If

                        ' These flags are reset for every combination before its checks.
                        Dim SatisfiedTab, CalculateTab, SatisfiedYY, CompleteYY, SatisfiedZZ, CompleteZZ As Boolean
                        Dim Period_Max_Res As Integer
                        Dim Period_Max As Integer
                        Dim R_Begin As Integer
                        Dim R_End As Integer

                        For ind_ELFC = ind_first_ELF To ind_last_ELF

                            If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then

                                ' The combination text is built as for fully encased members,
                                ' except that "G" is omitted when its coefficient is not positive.
                                strCombinaison = String.Empty

                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), 0)

                                If FcoefELF > 0 Then
                                    If FcoefELF <> 1.0 Then
                                        strCombinaison &= Format(FcoefELF, "0.00")
                                    End If
                                    strCombinaison &= "G"
                                End If

                                If MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0) > 0 Then
                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad)
                                    If Abs(FcoefELF) > 0.00001 Then
                                        If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                        If FcoefELF <> 1.0 Then
                                            strCombinaison &= Format(FcoefELF, "0.00")
                                        End If
                                        strCombinaison &= MyMember.LoadCases(MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad).Notation
                                    End If

                                    For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0)
                                        FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), ind_cases)
                                        If ind_cases <> MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.00001 Then
                                            If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                            If FcoefELF <> 1.0 Then
                                                strCombinaison &= Format(FcoefELF, "0.00")
                                            End If
                                            strCombinaison &= MyMember.LoadCases(ind_cases).Notation
                                        End If
                                    Next
                                End If

                                strCombinaison = MyMember.CombinaisonsELF(ind_ELFC).Name & " = " & strCombinaison

                                SatisfiedTab = True
                                CalculateTab = True
                                SatisfiedYY = True
                                CompleteYY = True
                                SatisfiedZZ = True
                                CompleteZZ = True

                                If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                                    ' In resistance mode one class is checked. period is passed
                                    ' both as the class and in the argument that design mode fills
                                    ' with R_First_Tab.
                                    FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, SatisfiedTab, NiveauNDC, lOutOfRange, CalculateTab, period, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)

                                    ' LimVar_C stays True only while every combination's LimProf_C
                                    ' comes back True.
                                    LimVar_C = LimVar_C AndAlso LimProf_C

                                    If Not LimProf_C AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                            AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                                        End If
                                    End If

                                    ' The simplified checks get 120 as their maximum period in
                                    ' resistance mode. LimProf_C is reset to True before each
                                    ' call.
                                    Period_Max_Res = 120
                                    LimProf_C = True
                                    FLSpartencaseCalChecking_yy(ind_ELFC, MyMember, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_YY, ind_last_ELF, ind_CombiC, Period_Max_Res, SatisfiedYY, NiveauNDC, period, period_YY, ind_ELF_N_YY, ind_ELF_B_YY, ind_ELF_MN_YY, Gamma_N_YY, Gamma_B_YY, Gamma_MN_YY, LimProf_C)
                                    LimProf_C = True
                                    FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_ZZ, ind_last_ELF, ind_CombiC, Period_Max_Res, SatisfiedZZ, NiveauNDC, lOutOfRange, period, period_ZZ, ind_ELF_N_ZZ, ind_ELF_B_ZZ, ind_ELF_MN_ZZ, Gamma_N_ZZ, Gamma_B_ZZ, Gamma_MN_ZZ, LimProf_C)

                                Else

                                    ' Design mode scans classes from Duration(4) down to
                                    ' Duration(1).
                                    R_Begin = 4
                                    R_End = 1

                                    ' The R_First_* values are reset to 0 on the first
                                    ' combination. Each later combination receives the class found
                                    ' for the previous one.
                                    If ind_ELFC = ind_first_ELF Then
                                        R_First_Tab = 0
                                        R_First_YY = 0
                                        R_First_ZZ = 0
                                    End If

                                    period = 0

                                    ' For each method, every class is first probed with report
                                    ' level None. The first class that passes, or the last class,
                                    ' is checked again with the real level, so only that result is
                                    ' printed.
                                    For ind_R As Integer = R_Begin To R_End Step -1
                                        period = Duration(CType(ind_R, Enum_FireResistance))
                                        FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, SatisfiedTab, Enum_NiveauDetailNDC.None, lOutOfRange, CalculateTab, R_First_Tab, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)
                                        ' A class for which LimProf_C comes back False is not
                                        ' reported. The LAMBDALIM message is printed instead, and
                                        ' the scan goes on.
                                        If LimProf_C Then
                                            If SatisfiedTab OrElse ind_R = R_End Then
                                                FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, SatisfiedTab, NiveauNDC, lOutOfRange, CalculateTab, R_First_Tab, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)
                                                R_First_Tab = period
                                                Exit For
                                            End If
                                        Else
                                            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                                    AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                                                End If
                                            End If
                                        End If
                                    Next

                                    ' Period_Max is Duration(4), the top of the scan, and is
                                    ' handed to both simplified checks.
                                    Period_Max = Duration(CType(R_Begin, Enum_FireResistance))

                                    For ind_R As Integer = R_Begin To R_End Step -1
                                        period = Duration(CType(ind_R, Enum_FireResistance))
                                        FLSpartencaseCalChecking_yy(ind_ELFC, MyMember, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_YY, ind_last_ELF, ind_CombiC, Period_Max, SatisfiedYY, Enum_NiveauDetailNDC.None, R_First_YY, period_YY, ind_ELF_N_YY, ind_ELF_B_YY, ind_ELF_MN_YY, Gamma_N_YY, Gamma_B_YY, Gamma_MN_YY, LimVar_C)
                                        If SatisfiedYY OrElse ind_R = R_End Then
                                            FLSpartencaseCalChecking_yy(ind_ELFC, MyMember, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_YY, ind_last_ELF, ind_CombiC, Period_Max, SatisfiedYY, NiveauNDC, R_First_YY, period_YY, ind_ELF_N_YY, ind_ELF_B_YY, ind_ELF_MN_YY, Gamma_N_YY, Gamma_B_YY, Gamma_MN_YY, LimVar_C)
                                            ' CompleteYY ANDs in the final yy result. The class
                                            ' found becomes R_First_YY for the next combination.
                                            CompleteYY = CompleteYY And SatisfiedYY
                                            R_First_YY = period
                                            Exit For
                                        End If
                                    Next

                                    For ind_R As Integer = R_Begin To R_End Step -1
                                        period = Duration(CType(ind_R, Enum_FireResistance))
                                        FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_ZZ, ind_last_ELF, ind_CombiC, Period_Max, SatisfiedZZ, Enum_NiveauDetailNDC.None, lOutOfRange, R_First_ZZ, period_ZZ, ind_ELF_N_ZZ, ind_ELF_B_ZZ, ind_ELF_MN_ZZ, Gamma_N_ZZ, Gamma_B_ZZ, Gamma_MN_ZZ, LimVar_C)
                                        If SatisfiedZZ OrElse ind_R = R_End Then
                                            FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC_ZZ, ind_last_ELF, ind_CombiC, Period_Max, SatisfiedZZ, NiveauNDC, lOutOfRange, R_First_ZZ, period_ZZ, ind_ELF_N_ZZ, ind_ELF_B_ZZ, ind_ELF_MN_ZZ, Gamma_N_ZZ, Gamma_B_ZZ, Gamma_MN_ZZ, LimVar_C)
                                            CompleteZZ = CompleteZZ And SatisfiedZZ
                                            R_First_ZZ = period
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If
                        Next

                        ' Without a report, this path ends here.
                        If NiveauNDC = Enum_NiveauDetailNDC.None Then
                            Exit Sub
                        End If

                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                            AddTitre(2, Bloc.Item("SYNTHESIS"))
                            LinesA3CR.Add("FLS VERIFICATIONS")

                            AddLigneNDC("\TW2\G\U" & Bloc.Item("TABULATED") & "\u\g")
                            SauteLigne()
                            LinesA3CR.Add(" TABULATED VALUES METHOD")

                            ' The synthesis reads the result row of combination ind_ELF_Tab. Every
                            ' printed line is also added to LinesA3CR as fixed text.
                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60R" & Format(TabResults(ind_ELF_Tab, 3), "0"))
                            SauteLigne()
                            LinesA3CR.Add("  FIRE CLASS         = R" & Format(TabResults(ind_ELF_Tab, 3), "0"))

                            AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & " (" & Bloc.Item("COMBINATION") & " " & MyMember.CombinaisonsELF(ind_ELF_Tab).Name & ")\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(LoadLevel_Tab, "0.000", TabResults(ind_ELF_Tab, 1), "0.00", 1.0, ""))
                            LinesA3CR.Add("  LOAD LEVEL         = " & GetStringInUnit(LoadLevel_Tab, Enum_TypeOfVariable.None, False))

                            AddLigneNDC(TABW2 & Bloc.Item("THICKNESSRATIO") & "\T60\It\i\-w\= / \It\i\-f\=\T68" & CritMinFireInNDC(MyMember.CompositeSection.Section.Tw / MyMember.CompositeSection.Section.Tf, "0.0", TabResults(ind_ELF_Tab, 4), "0.0", 1.0, ""))

                            ' The dimension lines print only when the row's thickness-ratio limit
                            ' is at least 0.5.
                            If TabResults(ind_ELF_Tab, 4) >= 0.5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\=\T68" & CritMinFireInNDC(MyMember.CompositeSection.Section.Ht, "0.0", TabResults(ind_ELF_Tab, 5), "0.0", 1000.0, " mm"))
                                LinesA3CR.Add("  LOAD LEVEL         = " & GetStringInUnit(LoadLevel_Tab, Enum_TypeOfVariable.None, False))
                                AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\=\T68" & CritMinFireInNDC(MyMember.CompositeSection.Section.Bf, "0.0", TabResults(ind_ELF_Tab, 5), "0.0", 1000.0, " mm"))
                                ' The axis distances add the transverse bar diameter and half the
                                ' longitudinal diameter to csy or ef. Example: 0.04 + 0.008 + 0.5
                                ' × 0.02 = 0.058, printed as 58.0 mm.
                                AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(MyMember.CompositeSection.csy + TransDiameters(MyMember.CompositeSection.ind_dTransBars) + 0.5 * LongDiameters(MyMember.CompositeSection.ind_dLongBars), "0.0", TabResults(ind_ELF_Tab, 6), "0.0", 1000.0, " mm"))
                                AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(MyMember.CompositeSection.ef + TransDiameters(MyMember.CompositeSection.ind_dTransBars) + 0.5 * LongDiameters(MyMember.CompositeSection.ind_dLongBars), "0.0", TabResults(ind_ELF_Tab, 6), "0.0", 1000.0, " mm"))
                                AddLigneNDC(TABW2 & Bloc.Item("REBARPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(MyMember.CompositeSection.As_Ac(), "0.0", TabResults(ind_ELF_Tab, 7), "0.0", 100.0, " %"))
                            End If

                            SauteLigne()

                            AddLigneNDC("\TW2\G\U" & Bloc.Item("SIMPLEMODEL") & " - " & Bloc.Item("BUCKLINGY") & "\u\g")
                            SauteLigne()
                            LinesA3CR.Add(" SIMPLIFIED CALCULATION METHOD - YY")

                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60R" & period_YY)
                            SauteLigne()
                            LinesA3CR.Add("  FIRE CLASS         = R" & period_YY)

                            ' Each Gamma line prints only when its value is non-zero. The MN
                            ' interaction also requires a value above -1.
                            If Abs(Gamma_N_YY) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("AXIAL") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_N_YY).Name & ")\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(Gamma_N_YY))
                                LinesA3CR.Add("  GAMMAFIN           = " & GetStringInUnit(Gamma_N_YY, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_N_YY).Name & ")")
                            End If

                            If Abs(Gamma_B_YY) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("BUCKLINGY") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_B_YY).Name & ")\T60\SG\s\-fi,b,y\=\T68" & CriteriaInNDC(Gamma_B_YY))
                                LinesA3CR.Add("  GAMMAFIBY          = " & GetStringInUnit(Gamma_B_YY, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_B_YY).Name & ")")
                            End If

                            If Gamma_MN_YY > -1 AndAlso Abs(Gamma_MN_YY) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("INTERACTIONMN") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_MN_YY).Name & ")\T60\SG\s\-fi,b,y,MN\=\T68" & CriteriaInNDC(Gamma_MN_YY))
                                LinesA3CR.Add("  GAMMAFIBYMN        = " & GetStringInUnit(Gamma_MN_YY, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_MN_YY).Name & ")")
                            End If

                            SauteLigne()

                            AddLigneNDC("\TW2\G\U" & Bloc.Item("SIMPLEMODEL") & " - " & Bloc.Item("BUCKLINGZ") & "\u\g")
                            SauteLigne()
                            LinesA3CR.Add(" SIMPLIFIED CALCULATION METHOD - ZZ")

                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60R" & period_ZZ)
                            SauteLigne()
                            LinesA3CR.Add("  FIRE CLASS         = R" & period_ZZ)

                            If Abs(Gamma_N_ZZ) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("AXIAL") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_N_ZZ).Name & ")\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(Gamma_N_ZZ))
                                LinesA3CR.Add("  GAMMAFIN           = " & GetStringInUnit(Gamma_N_ZZ, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_N_ZZ).Name & ")")
                            End If

                            If Abs(Gamma_B_ZZ) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("BUCKLINGZ") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_B_ZZ).Name & ")\T60\SG\s\-fi,b,z\=\T68" & CriteriaInNDC(Gamma_B_ZZ))
                                LinesA3CR.Add("  GAMMAFIBZ          = " & GetStringInUnit(Gamma_B_ZZ, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_B_ZZ).Name & ")")
                            End If

                            If Gamma_MN_ZZ > -1 AndAlso Abs(Gamma_MN_ZZ) > 1.0E-5 Then
                                AddLigneNDC(TABW2 & Bloc.Item("INTERACTIONMN") & " (Comb. " & MyMember.CombinaisonsELF(ind_ELF_MN_ZZ).Name & ")\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(Gamma_MN_ZZ))
                                LinesA3CR.Add("  GAMMAFIBZMN        = " & GetStringInUnit(Gamma_MN_ZZ, Enum_TypeOfVariable.None, False) & " (" & MyMember.CombinaisonsELF(ind_ELF_MN_ZZ).Name & ")")
                            End If
                        End If

                        ' Ends here so that the standard-grade path below does not run as well.
                        Exit Sub

                    End If

                    ' Standard grades: the options are printed, then only the tabulated method is
                    ' checked for each combination.
                    If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                        period = Duration(MyFire.ind_Resistance)
                    End If

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                                AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("MINDIMENSIONS") & "\g")
                                AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60\GR" & period & "\g")
                            Else
                                AddLigneNDC(TABW2 & Bloc.Item("DIMENSIONS"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")
                            End If

                            Select Case MyFire.ElementPosition
                                Case Enum_ElementPosition.ColumnTopStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                Case Enum_ElementPosition.ColumnIntermediateStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                Case Else
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                            End Select

                            SauteLigne()

                            If Bloc.Item("LENGTHTABPART").Length <= 109 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABPART") & "\g")
                            Else
                                Dim strOption As String = Bloc.Item("LENGTHTABPART")
                                Dim strOption2 As String = String.Empty
                                Dim r As Integer = 0
RETRY4:
                                r = strOption.LastIndexOf(VB.Space(1))

                                strOption = strOption.Substring(0, r)
                                strOption2 = Bloc.Item("LENGTHTABPART").Substring(r + 1)

                                If r > 109 Then
                                    GoTo RETRY4
                                End If

                                If Not strOption2 = String.Empty Then
                                    AddLigneNDC("\TW2\G" & strOption & vbNewLine & strOption2 & "\g")
                                Else
                                    AddLigneNDC("\TW2\G" & Bloc.Item("LENGTHTABPART") & "\g")
                                End If

                                SauteLigne()
                            End If
                        End If

                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details Then
                            AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))
                        End If
                    End If

                    ' CalculateOK starts True, and in resistance mode each combination ANDs its
                    ' TabSatisfied into it.
                    CalculateOK = True

                    Dim TabSatisfied As Boolean
                    Dim R_Begin_T As Integer
                    Dim R_End_T As Integer

                    For ind_ELFC = ind_first_ELF To ind_last_ELF

                        strCombinaison = String.Empty

                        If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then

                            FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), 0)

                            If FcoefELF > 0 Then
                                If FcoefELF <> 1.0 Then
                                    strCombinaison &= Format(FcoefELF, "0.00")
                                End If
                                strCombinaison &= "G"
                            End If

                            If MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0) > 0 Then
                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad)
                                If Abs(FcoefELF) > 0.00001 Then
                                    If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                    If FcoefELF <> 1.0 Then
                                        strCombinaison &= Format(FcoefELF, "0.00")
                                    End If
                                    strCombinaison &= MyMember.LoadCases(MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad).Notation
                                End If

                                For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0)
                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), ind_cases)
                                    If ind_cases <> MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.00001 Then
                                        If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                        If FcoefELF <> 1.0 Then
                                            strCombinaison &= Format(FcoefELF, "0.00")
                                        End If
                                        strCombinaison &= MyMember.LoadCases(ind_cases).Notation
                                    End If
                                Next
                            End If

                            strCombinaison = MyMember.CombinaisonsELF(ind_ELFC).Name & " = " & strCombinaison

                            TabSatisfied = True

                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                                LimProf_C = True
                                ' The same per-combination tabulated check as above, at the
                                ' requested class.
                                FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, TabSatisfied, NiveauNDC, lOutOfRange, CalculateOK, period, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)

                                LimVar_C = LimVar_C AndAlso LimProf_C
                                CalculateOK = CalculateOK AndAlso TabSatisfied

                                ' Once any combination has reached the LimProf limit, LAMBDALIM is
                                ' printed for it and for every combination after it.
                                If Not LimVar_C Then
                                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                                            AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                                        End If
                                    End If
                                End If

                            Else

                                ' The design scan from Duration(4) down to Duration(1) uses the
                                ' same silent-probe and printed re-run pattern.
                                R_Begin_T = 4
                                R_End_T = 1

                                If ind_ELFC = ind_first_ELF Then
                                    R_First_Tab = 0
                                End If

                                period = 0

                                For ind_R As Integer = R_Begin_T To R_End_T Step -1
                                    period = Duration(CType(ind_R, Enum_FireResistance))
                                    FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, TabSatisfied, Enum_NiveauDetailNDC.None, lOutOfRange, CalculateOK, R_First_Tab, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)
                                    If LimProf_C Then
                                        If TabSatisfied OrElse ind_R = R_End_T Then
                                            FLSpartencaseTabChecking(ind_ELFC, MyMember, MyFire, period, strCombinaison, ind_first_ELF, TabResults, ind_last_ELF, TabSatisfied, NiveauNDC, lOutOfRange, CalculateOK, R_First_Tab, ind_ELF_Tab, LoadLevel_Tab, LimProf_C)
                                            R_First_Tab = period
                                            Exit For
                                        End If
                                    ElseIf ind_R = R_End_T Then
                                        ' When LimProf_C fails even at the last class, the
                                        ' combination is marked in LimVar_C and CalculateOK, and
                                        ' LAMBDALIM is printed under its own heading.
                                        LimVar_C = LimVar_C AndAlso LimProf_C
                                        CalculateOK = CalculateOK AndAlso TabSatisfied
                                        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                                                AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & strCombinaison)
                                                AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                                            End If
                                        End If
                                    End If
                                Next

                            End If
                        End If
                    Next

                    ' If any combination hit the limit, a synthesis with LAMBDALIM closes the
                    ' section.
                    If Not LimVar_C AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                        AddTitre(2, Bloc.Item("SYNTHESIS"))
                        LinesA3CR.Add("FLS VERIFICATIONS")
                        AddLigneNDC("\TW2\G" & Bloc.Item("LAMBDALIM") & "\g")
                    End If

                Else

                    ' Simplified method: FieldOK comes from FLSPartEncField and decides whether
                    ' the zz check may run.
                    Dim FieldOK As Boolean = True
                    Dim Period_Max_Simple As Integer
                    Dim zzSatisfied As Boolean
                    Dim R_Begin_S As Integer
                    Dim R_End_S As Integer

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            AddTitre(2, Bloc.Item("OPTIONS"))
                            ' The option text depends on whether any combination carries a moment
                            ' about zz.
                            If Abs(MomentMax_zz) < 1.0E-5 Then
                                AddLigneNDC("\TW2\G" & Bloc.Item("NOBENDING") & " " & Bloc.Item("SIMPLEMODEL") & "\g")
                            Else
                                AddLigneNDC("\TW2\G" & Bloc.Item("NOBENDINGY") & " " & Bloc.Item("SIMPLEMODEL") & "\g")
                            End If
                        End If
                    End If

                    ' Resistance mode takes the requested class and a maximum period of 120.
                    If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                        period = Duration(MyFire.ind_Resistance)
                        Period_Max_Simple = 120
                    End If

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                                AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("BUCKLINGCHECK") & "\g")
                                AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60\GR" & period & "\g")
                            Else
                                AddLigneNDC(TABW2 & Bloc.Item("BUCKLINGSTRENGTH"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")
                            End If

                            Select Case MyFire.ElementPosition
                                Case Enum_ElementPosition.ColumnTopStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                Case Enum_ElementPosition.ColumnIntermediateStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                Case Else
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                            End Select
                        End If

                        ' In resistance mode the detail part is titled with the size limits, and
                        ' in design mode with the usual verification title.
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details Then
                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then
                                AddTitre(2, Bloc.Item("EXTRSIZE"))
                            Else
                                AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))
                            End If
                        End If
                    End If

                    If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased AndAlso MyFire.Options = Enum_FireDesignOptions.Resistance Then
                        ' In resistance mode FLSPartEncField is evaluated once, for the first
                        ' combination at the requested class, and its FieldOK applies to every
                        ' combination.
                        FLSPartEncField(MyMember, MyFire, ind_first_ELF, ind_first_ELF, ind_last_ELF, period, FieldOK, NiveauNDC)
                    End If

                    For ind_ELFC = ind_first_ELF To ind_last_ELF

                        If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then

                            strCombinaison = String.Empty

                            FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), 0)

                            If FcoefELF > 0 Then
                                If FcoefELF <> 1.0 Then
                                    strCombinaison &= Format(FcoefELF, "0.00")
                                End If
                                strCombinaison &= "G"
                            End If

                            If MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0) > 0 Then
                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad)
                                If Abs(FcoefELF) > 0.00001 Then
                                    If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                    If FcoefELF <> 1.0 Then
                                        strCombinaison &= Format(FcoefELF, "0.00")
                                    End If
                                    strCombinaison &= MyMember.LoadCases(MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad).Notation
                                End If

                                For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0)
                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), ind_cases)
                                    If ind_cases <> MyMember.CombinaisonsELF(ind_ELFC).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.00001 Then
                                        If strCombinaison <> String.Empty Then strCombinaison &= "+"
                                        If FcoefELF <> 1.0 Then
                                            strCombinaison &= Format(FcoefELF, "0.00")
                                        End If
                                        strCombinaison &= MyMember.LoadCases(ind_cases).Notation
                                    End If
                                Next
                            End If

                            strCombinaison = MyMember.CombinaisonsELF(ind_ELFC).Name & " = " & strCombinaison

                            zzSatisfied = True

                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                                ' When the field of application holds, the zz check runs at the
                                ' requested class and its result is ANDed into CalculateOK.
                                If FieldOK Then
                                    FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC, ind_last_ELF, ind_CombiC, Period_Max_Simple, zzSatisfied, NiveauNDC, lOutOfRange, period, 0, 0, 0, 0, 0, 0, 0, LimVar_C)
                                    CalculateOK = CalculateOK And zzSatisfied
                                Else
                                    ' Outside the field, every combination fails and lOutOfRange
                                    ' is set. The synthesis message is written once, at the last
                                    ' combination.
                                    CalculateOK = False
                                    If ind_ELFC = ind_last_ELF And NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                                            AddTitre(2, Bloc.Item("SYNTHESIS"))
                                            LinesA3CR.Add("FLS VERIFICATIONS")
                                            AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                            LinesA3CR.Add("  OUT OF RANGE")
                                        End If
                                    End If
                                    lOutOfRange = True
                                End If

                            Else

                                ' Design mode scans classes from Duration(4) down to Duration(1).
                                ' Period_Max_Simple and R_First_ZZ are set on the first
                                ' combination.
                                R_Begin_S = 4
                                R_End_S = 1

                                If ind_ELFC = ind_first_ELF Then
                                    Period_Max_Simple = Duration(CType(R_Begin_S, Enum_FireResistance))
                                    R_First_ZZ = 0
                                End If

                                period = 0

                                For ind_R As Integer = R_Begin_S To R_End_S Step -1

                                    period = Duration(CType(ind_R, Enum_FireResistance))

                                    ' Here the field of application is re-evaluated for each
                                    ' combination and each class tried.
                                    If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                                        FLSPartEncField(MyMember, MyFire, ind_ELFC, ind_first_ELF, ind_last_ELF, period, FieldOK, Enum_NiveauDetailNDC.None)
                                    End If

                                    If FieldOK Then

                                        ' The probe runs before any heading is written. The
                                        ' heading and the printed re-run follow only for the class
                                        ' retained.
                                        FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC, ind_last_ELF, ind_CombiC, Period_Max_Simple, zzSatisfied, Enum_NiveauDetailNDC.None, lOutOfRange, R_First_ZZ, 0, 0, 0, 0, 0, 0, 0, LimVar_C)

                                        If zzSatisfied OrElse ind_R = R_End_S Then

                                            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                                    AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & strCombinaison)
                                                End If
                                            End If

                                            FLSpartencaseCalChecking_zz(ind_ELFC, MyMember, lTableA3C, MyFire, period, ind_first_ELF, strCombinaison, MaxTempC, ind_last_ELF, ind_CombiC, Period_Max_Simple, zzSatisfied, NiveauNDC, lOutOfRange, R_First_ZZ, 0, 0, 0, 0, 0, 0, 0, LimVar_C)
                                            CalculateOK = CalculateOK And zzSatisfied
                                            ' The class found becomes R_First_ZZ for the next
                                            ' combination.
                                            R_First_ZZ = period
                                            Exit For
                                        End If

                                    Else

                                        ' For a class outside the field, the message and the field
                                        ' detail are printed only for the first combination, with
                                        ' details enabled.
                                        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                                If ind_ELFC = ind_first_ELF Then
                                                    AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & " " & Bloc.Item("FOR") & " R" & period & "\g")
                                                    lOutOfRange = True
                                                    FLSPartEncField(MyMember, MyFire, ind_ELFC, ind_first_ELF, ind_last_ELF, period, FieldOK, NiveauNDC)
                                                    SauteLigne()
                                                    If ind_R = R_End_S Then
                                                        AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' At the last class, a combination still outside the field
                                        ' fails.
                                        If ind_R = R_End_S Then
                                            zzSatisfied = False
                                            CalculateOK = CalculateOK And zzSatisfied
                                        End If

                                        ' At the last class of the last combination, a synthesis
                                        ' OUT OF RANGE entry is also written, to the sheet and to
                                        ' LinesA3CR.
                                        If ind_R = R_End_S AndAlso ind_ELFC = ind_last_ELF AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                                                AddTitre(2, Bloc.Item("SYNTHESIS"))
                                                LinesA3CR.Add("FLS VERIFICATIONS")
                                                AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                                LinesA3CR.Add("  OUT OF RANGE")
                                                lOutOfRange = True
                                            End If
                                        End If

                                    End If
                                Next

                            End If
                        End If
                    Next

                End If

            End If

            '******************************************************************************************************************************************************
            'CHECKING FOR ELF COMBINATION IN THE CHS CIRCULAR SECTION
            '******************************************************************************************************************************************************
        ElseIf MyMember.ElementType = Enum_ElementTypes.CHS_I OrElse MyMember.ElementType = Enum_ElementTypes.Circular_I Then

            '----------------------------------------------------------------------------------------------------------'
            ' INITIALIZATION OF VARIABLES
            '----------------------------------------------------------------------------------------------------------'
            Dim MaxTempC() As Double = New Double(6) {-1, -1, -1, -1, -1, -1, -1}
            Dim ind_CombiC(6) As Integer

            If Solve Then

                ' R_First_C is not read in this branch after being set. tabTempSteel_C has one
                ' slot per combination index for FLS_Circular_I_Checking.
                Dim R_First_C As Integer = 0
                ' Both steel temperatures start at T_AMBIANTE. TmaxS_acier keeps that value for
                ' CHS members, because only Circular_I computes the second temperature.
                Dim Tmax_acier As Double = T_AMBIANTE
                Dim tabTempSteel_C() As Double = New Double(ind_last_ELF) {}
                Dim TmaxS_acier As Double = T_AMBIANTE
                Dim PeriodMax_C As Integer
                Dim ELFsatisfied As Boolean
                Dim strComb As String
                Dim CircularSatisfied As Boolean
                Dim tempsProFeu As Double
                Dim R_Begin As Integer
                Dim R_End As Integer

                Dim FLSFile_CircularIsection = New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCFLS") : FLSFile_CircularIsection.CreationBloc(Bloc)

                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE Then
                        SautePage()
                        AddTitre(1, Bloc.Item("FIRE"))
                    End If
                End If

                ' Diameter limits: a CHS outer diameter below 0.4, or a circular concrete diameter
                ' below 0.3, is out of scope. Example: a 0.35 CHS exits here with CalculateOK
                ' and IsSatisfied False, and lOutOfRange True.
                If (MyMember.ElementType = Enum_ElementTypes.CHS_I AndAlso MyMember.CompositeSection.CHS_Exterior.Dext < 0.4) OrElse (MyMember.ElementType = Enum_ElementTypes.Circular_I AndAlso MyMember.CompositeSection.Dext_BetonCirculaire() < 0.3) Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                        AddLigneNDC("\TW2\G" & Bloc.Item("CHSOUTOFSCOPE") & "\g")
                    End If
                    CalculateOK = False
                    IsSatisfied = False
                    lOutOfRange = True
                    Exit Sub

                Else

                    ELFsatisfied = True

                    '----------------------------------------------------------------------------------------------------------'
                    ' DEFINITION OF THE FIRE PROTECTION & SECTION PROPERTIES 
                    '----------------------------------------------------------------------------------------------------------'

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then

                            AddTitre(2, Bloc.Item("OPTIONS"))

                        End If
                    End If

                    If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                        period = Duration(MyFire.ind_Resistance)
                        ' Resistance mode takes the requested class and a maximum period of 120.
                        PeriodMax_C = 120

                    End If

                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Options Then
                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                                AddLigneNDC(TABW2 & Bloc.Item("RESISTANCE"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("BUCKLINGCHECK") & "\g")
                                AddLigneNDC(TABW2 & Bloc.Item("FIRECLASS") & "\T60\GR" & period & "\g")

                            Else

                                AddLigneNDC(TABW2 & Bloc.Item("BUCKLINGSTRENGTH"))
                                AddLigneNDC("\TW2\G" & Bloc.Item("LBLTHICKNESS") & "\g")

                            End If

                            Select Case MyFire.ElementPosition
                                Case Enum_ElementPosition.ColumnTopStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("TOPSTOREY"))
                                Case Enum_ElementPosition.ColumnIntermediateStorey
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("INTERSTOREY"))
                                Case Else
                                    AddLigneNDC(TABW2 & Bloc.Item("POSITION") & TAB01 & Bloc.Item("OTHER"))
                            End Select

                        End If

                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details Then
                            AddTitre(2, Bloc.Item("FLSVERIFICATIONS"))
                        End If
                    End If

                    ' Each usable combination gets a legend built as for partially encased
                    ' members, then the temperature-based check.
                    For ind_ELFC = ind_first_ELF To ind_last_ELF

                        If MyMember.CombinaisonsELF(ind_ELFC).IsChecked AndAlso Not MyMember.CombinaisonsELF(ind_ELFC).CheckIfNoForces Then

                            strComb = String.Empty

                            FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), 0)

                            If FcoefELF > 0 Then
                                If FcoefELF <> 1.0 Then
                                    strComb &= Format(FcoefELF, "0.00")
                                End If
                                strComb &= "G"
                            End If

                            If MyMember.CombinaisonsELF.Item(ind_ELFC).Coefficients.GetUpperBound(0) > 0 Then
                                FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF.Item(ind_ELFC), MyMember.CombinaisonsELF.Item(ind_ELFC).BasicLiveLoad)
                                If Abs(FcoefELF) > 0.00001 Then
                                    If strComb <> String.Empty Then strComb &= "+"
                                    If FcoefELF <> 1.0 Then
                                        strComb &= Format(FcoefELF, "0.00")
                                    End If
                                    strComb &= MyMember.LoadCases.Item(MyMember.CombinaisonsELF.Item(ind_ELFC).BasicLiveLoad).Notation
                                End If

                                For ind_cases = 1 To MyMember.CombinaisonsELF(ind_ELFC).Coefficients.GetUpperBound(0)
                                    FcoefELF = coefELF(MyMember, MyMember.CombinaisonsELF(ind_ELFC), ind_cases)

                                    If ind_cases <> MyMember.CombinaisonsELF.Item(ind_ELFC).BasicLiveLoad AndAlso Abs(FcoefELF) > 0.00001 Then
                                        If strComb <> String.Empty Then strComb &= "+"
                                        If FcoefELF <> 1.0 Then
                                            strComb &= Format(FcoefELF, "0.00")
                                        End If

                                        strComb &= MyMember.LoadCases.Item(ind_cases).Notation
                                    End If

                                Next
                            End If

                            strComb = MyMember.CombinaisonsELF.Item(ind_ELFC).Name & " = " & strComb

                            CircularSatisfied = True

                            If MyFire.Options = Enum_FireDesignOptions.Resistance Then

                                ELFsatisfied = True

                                If ELFsatisfied Then

                                    ' tempsProFeu is the requested class, read from the Duration
                                    ' table.
                                    tempsProFeu = Duration(MyFire.ind_Resistance)

                                    ' Intro_data and then Rond_Temp, with the duration times 60,
                                    ' are called before the temperatures are read. The same order
                                    ' is kept in design mode.
                                    Intro_data(MyMember, nbr_maille, d_r)
                                    Rond_Temp(MyMember, 60.0F * CSng(tempsProFeu))

                                    ' Calcul_Temperatures_Circular_I returns the "A" temperature
                                    ' for every member. Only Circular_I also reads "S".
                                    Tmax_acier = Calcul_Temperatures_Circular_I(MyMember, tempsProFeu, "A")

                                    If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                                        TmaxS_acier = Calcul_Temperatures_Circular_I(MyMember, tempsProFeu, "S")
                                    End If

                                    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                            AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & strComb)
                                        End If
                                    End If

                                    ' The checking routine receives both temperatures and the
                                    ' shared MaxTempC and ind_CombiC buffers, and sets
                                    ' CircularSatisfied.
                                    FLS_Circular_I_Checking(ind_ELFC, 0, MyMember, CInt(tempsProFeu), Tmax_acier, TmaxS_acier, CircularSatisfied, NiveauNDC, CalculateOK, MaxTempC, ind_first_ELF, ind_last_ELF, tabTempSteel_C, ind_CombiC)

                                    CalculateOK = CalculateOK And CircularSatisfied

                                Else

                                    CalculateOK = False

                                    If ind_ELFC = ind_last_ELF And NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                                            AddTitre(2, Bloc.Item("SYNTHESIS"))
                                            LinesA3CR.Add("FLS VERIFICATIONS")
                                            AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                            LinesA3CR.Add("  OUT OF RANGE")
                                            lOutOfRange = True
                                        End If
                                    End If

                                End If

                            Else

                                ' Design mode scans classes from Duration(4) down to Duration(1).
                                R_Begin = 4
                                R_End = 1

                                ' PeriodMax_C is set to Duration(4), the top of the scan, on the
                                ' first combination.
                                If ind_ELFC = ind_first_ELF Then
                                    PeriodMax_C = Duration(CType(R_Begin, Enum_FireResistance))
                                    R_First_C = 0
                                End If

                                period = 0

                                ' For each trial class, the temperatures are recomputed for that
                                ' duration before the check.
                                For ind_R As Integer = R_Begin To R_End Step -1

                                    period = Duration(CType(ind_R, Enum_FireResistance))

                                    If ELFsatisfied Then

                                        Intro_data(MyMember, nbr_maille, d_r)
                                        Rond_Temp(MyMember, 60.0F * period)

                                        Tmax_acier = Calcul_Temperatures_Circular_I(MyMember, period, "A")

                                        If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                                            TmaxS_acier = Calcul_Temperatures_Circular_I(MyMember, period, "S")
                                        End If

                                        ' The silent probe runs with report level None. The first
                                        ' class that passes, or the last class tried, is checked
                                        ' again with headings and the real report level.
                                        FLS_Circular_I_Checking(ind_ELFC, 0, MyMember, period, Tmax_acier, TmaxS_acier, CircularSatisfied, Enum_NiveauDetailNDC.None, CalculateOK, MaxTempC, ind_first_ELF, ind_last_ELF, tabTempSteel_C, ind_CombiC)

                                        If CircularSatisfied OrElse ind_R = R_End Then

                                            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                                    AddTitre(3, Bloc.Item("COMBINATION").ToUpper & ": " & strComb)
                                                End If
                                            End If

                                            FLS_Circular_I_Checking(ind_ELFC, 0, MyMember, period, Tmax_acier, TmaxS_acier, CircularSatisfied, NiveauNDC, CalculateOK, MaxTempC, ind_first_ELF, ind_last_ELF, tabTempSteel_C, ind_CombiC)

                                            CalculateOK = CalculateOK And CircularSatisfied
                                            ' The printed result is ANDed into CalculateOK, and
                                            ' the scan for this combination ends.
                                            R_First_C = period
                                            Exit For
                                        End If

                                    Else

                                        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(ind_ELFC).IsSelected Then
                                                If ind_ELFC = ind_first_ELF Then
                                                    AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & " " & Bloc.Item("FOR") & " R" & period & "\g")
                                                    lOutOfRange = True
                                                    SauteLigne()
                                                    If ind_R = R_End Then
                                                        AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                                    End If
                                                End If
                                            End If
                                        End If

                                        If ind_R = R_End Then
                                            CircularSatisfied = False
                                            CalculateOK = CalculateOK And CircularSatisfied
                                        End If

                                        If ind_R = R_End AndAlso ind_ELFC = ind_last_ELF AndAlso NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                                                AddTitre(2, Bloc.Item("SYNTHESIS"))
                                                LinesA3CR.Add("FLS VERIFICATIONS")
                                                AddLigneNDC("\TW2\G" & Bloc.Item("OUTOFRANGE") & "\g")
                                                LinesA3CR.Add("  OUT OF RANGE")
                                                lOutOfRange = True
                                            End If
                                        End If

                                    End If
                                Next

                            End If

                        End If

                    Next

                End If

            End If

        End If

        ' Final result: the caller's IsSatisfied ANDed with CalculateOK. Every Exit Sub or Return
        ' above skips this line, so those paths either set IsSatisfied themselves or leave it as
        ' it was passed.
        IsSatisfied = IsSatisfied And CalculateOK

    End Sub


End Module
