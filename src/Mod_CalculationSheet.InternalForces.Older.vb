' Writes the internal-forces section of a member's calculation sheet. For each checked ultimate
' (ELU) combination it builds a formula label from the load coefficients and computes forces
' through a new cls_LoadCase. It then prints the peak axial, shear and moment values with their
' positions, the support reactions and, when the detail level allows, a table of values at each
' section. All output goes through shared layout routines (AddTitre, AddLigneNDC, InitialiseLigne,
' the cell routines, FinTableau, SautePage), which advance the shared line counter nbLignes; a
' table breaks to a new page once that counter passes 54. Fire combinations are passed to
' FireEditionInternalForces at the end.
Partial Module Mod_CalculationSheet

#Region "Constants"
    ''' <summary>
    ''' Row height passed to InitialiseLigne for each data row of the section tables.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4F
    ''' <summary>
    ''' Taller row height used for table header rows, both the first header and any header reprinted
    ''' after a page break.
    ''' </summary>
    Public Const HLIGNEENTETE As Single = 1.8F
#End Region

#Region "Variables"
#End Region

    ''' <summary>
    ''' Prints nothing for ELU when no combination is checked, but the fire part at the end still
    ''' runs. Output order per combination is the formula title, the peak values, the reactions and
    ''' the optional table.
    ''' </summary>
    Private Sub EditionInternalForces(ByVal MyMember As cls_Member)
        Dim i, j As Integer
        Dim NIEd As Integer
        Dim iCombi As Integer = 0
        ' Checked combinations are counted before anything is printed because the total iCombi is
        ' needed later to leave out the page break after the last table.
        For i = 0 To MyMember.CombinaisonsELU.Count - 1
            If MyMember.CombinaisonsELU(i).IsChecked Then iCombi += 1
        Next
        If iCombi > 0 Then
            ' Loads the localized text block for internal forces into the shared Bloc; every Bloc
            ' key read below ("INTERNALFORCES", "NOFORCE", "MAXIMALSHEAR" and the others) comes
            ' from it. It is loaded only when at least one combination will be printed.
            Dim oFiLDC As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCINTERNALFORCES")
            oFiLDC.CreationBloc(Bloc)
            ' Starts the section on a new page before its level-1 title.
            SautePage()

            AddTitre(1, Bloc.Item("INTERNALFORCES"))
            Dim combinationText As String = String.Empty

            ' NIEd counts the combinations already finished. MyEdition is replaced for each
            ' checked combination and is never shared between them.
            NIEd = 0
            Dim MyEdition As cls_LoadCase = Nothing
            For i = 0 To MyMember.CombinaisonsELU.Count - 1
                If MyMember.CombinaisonsELU(i).IsChecked Then
                    ' The label is "Name = " followed by the G term, then the basic live load,
                    ' then the other nonzero loads in index order. For example, with coefficients
                    ' {1, 1.5, 0, 0.9} and BasicLiveLoad = 3, the result is "Name = G+0.90" plus
                    ' the notation of load case 3, then "+1.50" plus the notation of load case 1.
                    ' Index 2 is dropped because it is zero.
                    combinationText = MyMember.CombinaisonsELU(i).Name & " = "
                    '*** Poids Propre
                    If Format(MyMember.CombinaisonsELU(i).Coefficients(0), "0.00") <> Format(1, "0.00") Then combinationText = combinationText & GetStringInUnit(MyMember.CombinaisonsELU(i).Coefficients(0))
                    combinationText = combinationText & "G"

                    ' Index 0 holds the self-weight factor, so variable loads exist only when the
                    ' array's upper bound is above 0.
                    If MyMember.CombinaisonsELU(i).Coefficients.GetUpperBound(0) > 0 Then
                        ' The basic live load is written right after G, ahead of the other
                        ' variable loads, whatever its index.
                        If Math.Abs(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad)) > 0 Then
                            combinationText = combinationText & "+"
                            ' A factor is left out when it formats to "1.00", so the term shows
                            ' the notation alone. Because strings are compared after rounding to
                            ' two decimals, 0.999 also counts as 1.
                            If Format(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad), "0.00") <> Format(1, "0.00") Then combinationText = combinationText & Format(MyMember.CombinaisonsELU(i).Coefficients(MyMember.CombinaisonsELU(i).BasicLiveLoad), "0.00")
                            combinationText = combinationText & MyMember.LoadCases(MyMember.CombinaisonsELU(i).BasicLiveLoad).Notation
                        End If

                        ' The loop starts at 1 because index 0 (G) is already written. It skips
                        ' BasicLiveLoad, which is already placed, and it drops zero coefficients,
                        ' so each nonzero load appears once.
                        For j = 1 To MyMember.CombinaisonsELU(i).Coefficients.GetUpperBound(0)
                            If (Not (j = MyMember.CombinaisonsELU(i).BasicLiveLoad)) And Math.Abs(MyMember.CombinaisonsELU(i).Coefficients(j)) > 0 Then
                                combinationText = combinationText & "+"
                                If Format(MyMember.CombinaisonsELU(i).Coefficients(j), "0.00") <> Format(1, "0.00") Then combinationText = combinationText & Format(MyMember.CombinaisonsELU(i).Coefficients(j), "0.00")
                                combinationText = combinationText & MyMember.LoadCases(j).Notation
                            End If
                        Next
                    End If

                    ' The level-3 title for the combination is the finished formula string.
                    AddTitre(3, combinationText)

                    ' Builds the forces object from the combination's own load case.
                    ' SectionsDefinition is called before InternalForces because the results and
                    ' the tables below read the section positions xSections.
                    MyEdition = New cls_LoadCase(MyMember.CombinaisonsELU(i).LoadCase)
                    MyEdition.SectionsDefinition(MyMember)
                    MyEdition.InternalForces(MyMember)

                    Dim Mmax, Vmax As Double
                    Dim Mmaxzz, Vmaxzz As Double
                    Dim xMmax, xVmax As Double
                    Dim xMmaxzz, xVmaxzz As Double
                    ' Each envelope keeps the extreme with the larger magnitude, together with its
                    ' position, and a tie goes to the max side. For example, Mmax = 40 and Mmin =
                    ' -55 give a printed value of 55 at xMmin. All printed peaks are magnitudes,
                    ' so their sign is lost.
                    If Math.Abs(MyEdition.Mmax) >= Math.Abs(MyEdition.Mmin) Then
                        Mmax = Math.Abs(MyEdition.Mmax)
                        xMmax = MyEdition.xMmax
                    Else
                        Mmax = Math.Abs(MyEdition.Mmin)
                        xMmax = MyEdition.xMmin
                    End If
                    If Math.Abs(MyEdition.Vmax) >= Math.Abs(MyEdition.Vmin) Then
                        Vmax = Math.Abs(MyEdition.Vmax)
                        xVmax = MyEdition.xVmax
                    Else
                        Vmax = Math.Abs(MyEdition.Vmin)
                        xVmax = MyEdition.xVmin
                    End If
                    ' The second bending direction (_zz values) is computed only for non-steel
                    ' members. For steel, the zz locals are never assigned here and are never
                    ' printed.
                    If MyMember.ElementType <> Enum_ElementTypes.Steel Then
                        MyEdition.InternalForces_zz(MyMember)
                        If Math.Abs(MyEdition.Mmax_zz) >= Math.Abs(MyEdition.Mmin_zz) Then
                            Mmaxzz = Math.Abs(MyEdition.Mmax_zz)
                            xMmaxzz = MyEdition.xMmax_zz
                        Else
                            Mmaxzz = Math.Abs(MyEdition.Mmin_zz)
                            xMmaxzz = MyEdition.xMmin_zz
                        End If
                        If Math.Abs(MyEdition.Vmax_zz) >= Math.Abs(MyEdition.Vmin_zz) Then
                            Vmaxzz = Math.Abs(MyEdition.Vmax_zz)
                            xVmaxzz = MyEdition.xVmax_zz
                        Else
                            Vmaxzz = Math.Abs(MyEdition.Vmin_zz)
                            xVmaxzz = MyEdition.xVmin_zz
                        End If
                    End If

                    ' A combination without forces prints a single line. It gets no reactions and
                    ' no table, but it is still counted in NIEd.
                    If MyMember.CombinaisonsELU(i).CheckIfNoForces Then
                        ' The NOFORCE line replaces every value below, and the combination still
                        ' counts toward NIEd.
                        AddLigneNDC(TABW2 & Bloc("NOFORCE"))
                        NIEd += 1
                    Else
                        ' The axial force is read straight from the combination's load case, not
                        ' from MyEdition, and is printed for every combination that has forces.
                        AddLigneNDC(TABW2 & Bloc("NORMALFORCE") & " :" & TAB01 & "N\-Ed\=\T45 = " & GetStringInUnit(MyMember.CombinaisonsELU(i).LoadCase.AxialForce, Enum_TypeOfVariable.Force, True))

                        ' For bending about yy, the main envelope is labelled as z-shear and
                        ' y-moment, and non-steel members get an extra line for each
                        ' second-direction value. For any other axis, only the main envelope is
                        ' printed, labelled as y-shear and z-moment.
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :" & TAB01 & "|V\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmax, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xVmax, Enum_TypeOfVariable.Length, True) & ")")
                            If MyMember.ElementType <> Enum_ElementTypes.Steel Then AddLigneNDC(TAB01 & "|V\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmaxzz, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xVmaxzz, Enum_TypeOfVariable.Length, True) & ")")
                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :" & TAB01 & "|M\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmax, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMmax, Enum_TypeOfVariable.Length, True) & ")")
                            If MyMember.ElementType <> Enum_ElementTypes.Steel Then AddLigneNDC(TAB01 & "|M\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmaxzz, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMmaxzz, Enum_TypeOfVariable.Length, True) & ")")
                        Else
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :" & TAB01 & "|V\-y,Ed\=|\-max\=\T45 = " & GetStringInUnit(Vmax, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xVmax, Enum_TypeOfVariable.Length, True) & ")")
                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :" & TAB01 & "|M\-z,Ed\=|\-max\=\T45 = " & GetStringInUnit(Mmax, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMmax, Enum_TypeOfVariable.Length, True) & ")")
                        End If

                        SauteLigne()

                        ' A simply supported member prints a left and a right reaction. Any other
                        ' support type prints only the left reaction R_L and the left moment M_L.
                        ' Non-steel members print both reaction components at each end.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                ' For steel members, the orientation picks only the label key:
                                ' VREACTIONS when horizontal, HREACTIONS otherwise. The value is
                                ' the same in both cases.
                                If MyMember.Orientation = Enum_Orientation.Horizontal Then
                                    AddLigneNDC(TABW2 & Bloc("VREACTIONS") & " :" & TAB01 & Bloc("LEFTEND") & "\T55 : R\-L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL, Enum_TypeOfVariable.Force, True))
                                Else
                                    AddLigneNDC(TABW2 & Bloc("HREACTIONS") & " :" & TAB01 & Bloc("LEFTEND") & "\T55 : R\-L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL, Enum_TypeOfVariable.Force, True))
                                End If
                            Else
                                AddLigneNDC(TABW2 & Bloc("HREACTIONS") & " :" & TAB01 & Bloc("LEFTEND") & "\T55 : R\-z,L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TAB01 & Bloc("LEFTEND") & "\T55 : R\-y,L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL_zz, Enum_TypeOfVariable.Force, True))
                            End If
                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-R\=\T45 = " & GetStringInUnit(MyEdition.Total_RVR, Enum_TypeOfVariable.Force, True))
                            Else
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-z,R\=\T45 = " & GetStringInUnit(MyEdition.Total_RVR, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-y,R\=\T45 = " & GetStringInUnit(MyEdition.Total_RVR_zz, Enum_TypeOfVariable.Force, True))
                            End If
                        Else
                            If MyMember.Orientation = Enum_Orientation.Horizontal Then
                                AddLigneNDC(TABW2 & Bloc("VREACTIONS") & " :" & TAB01 & "R\-L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL, Enum_TypeOfVariable.Force, True))
                            Else
                                AddLigneNDC(TABW2 & Bloc("HREACTIONS") & " :" & TAB01 & "R\-L\=\T45 = " & GetStringInUnit(MyEdition.Total_RVL, Enum_TypeOfVariable.Force, True))
                            End If
                            AddLigneNDC("\TW2\T40M\-L\=\T45 = " & GetStringInUnit(MyEdition.Total_RML, Enum_TypeOfVariable.Moment, True))
                        End If

                        ' The section table is printed only at detail level 1 or higher. Below
                        ' that level, NIEd is not increased for combinations with forces and no
                        ' page break is placed between them.
                        If InformationMEMBER.NiveauNDC >= 1 Then
                            SauteLigne()
                            ' If the next four lines would pass 54, the page is broken first so
                            ' the table does not start at the very bottom of a page.
                            If nbLignes + 4 > 54 Then SautePage()

                            Dim tabCELL As Integer()
                            Dim sommetailles As Integer = 0

                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                ' Steel tables have five columns of width 12, a total of 60. The
                                ' \TABLEAU offset is 50 - 60/2 = 20 and is written as "20". The
                                ' non-steel layout (8 × 10 = 80) gives 50 - 40 = "10".
                                tabCELL = {12, 12, 12, 12, 12}
                                For j = 0 To tabCELL.GetUpperBound(0)
                                    sommetailles += tabCELL(j)
                                Next
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(sommetailles / 2), "00"))

                                'Entête tableau
                                InitialiseLigne(5, HLIGNEENTETE)
                                ' The header cells use AddCelluleFond; data rows use it only for
                                ' the section-number column. The unit text comes from the current
                                ' length and force unit indices, so the column titles match the
                                ' values that GetStringInUnit formats.
                                AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(tabCELL(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(tabCELL(2), 15, PositionTexteInCell.Centre, "V\-L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(3), 15, PositionTexteInCell.Centre, "V\-R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(4), 15, PositionTexteInCell.Centre, "M (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")

                                For j = 0 To MyEdition.xSections.Count - 1
                                    InitialiseLigne(5, HLIGNE)
                                    AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, CStr(j + 1))
                                    AddCellule(tabCELL(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.xSections(j), Enum_TypeOfVariable.Length))
                                    ' VEd(j, 0) is the shear just left of section j and VEd(j, 1)
                                    ' the shear just right of it. The first section has nothing on
                                    ' its left, so it shows "-".
                                    If j = 0 Then
                                        AddCellule(tabCELL(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(2), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd(j, 0), Enum_TypeOfVariable.Force))
                                    End If
                                    ' At the last section of a simply supported member the
                                    ' right-hand shear shows "-". For other support types the
                                    ' value is printed.
                                    If (j = MyEdition.xSections.Count - 1) And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(tabCELL(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(3), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd(j, 1), Enum_TypeOfVariable.Force))
                                    End If
                                    AddCellule(tabCELL(4), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.MEd(j), Enum_TypeOfVariable.Moment))
                                    ' Once the line count passes 54 the table is closed, a new
                                    ' page is started and the header is reprinted, so every page's
                                    ' table has a header. After the last row no break happens
                                    ' here, because the FinTableau below closes that table.
                                    If nbLignes > 54 Then
                                        If j < MyEdition.xSections.Count - 1 Then
                                            FinTableau()

                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(sommetailles / 2), "00"))

                                            'Entête tableau
                                            InitialiseLigne(5, HLIGNEENTETE)
                                            AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(tabCELL(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(tabCELL(2), 15, PositionTexteInCell.Centre, "V\-L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(3), 15, PositionTexteInCell.Centre, "V\-R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(4), 15, PositionTexteInCell.Centre, "M (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        End If
                                    End If
                                Next
                            Else
                                ' Non-steel tables have eight columns of width 10: the steel-style
                                ' columns for the main direction, followed by left shear, right
                                ' shear and moment for the _zz direction.
                                tabCELL = {10, 10, 10, 10, 10, 10, 10, 10}
                                For j = 0 To tabCELL.GetUpperBound(0)
                                    sommetailles += tabCELL(j)
                                Next
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(sommetailles / 2), "00"))

                                'Entête tableau
                                InitialiseLigne(8, HLIGNEENTETE)
                                AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(tabCELL(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(tabCELL(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(4), 15, PositionTexteInCell.Centre, "M\-y\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(tabCELL(5), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(6), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(tabCELL(7), 15, PositionTexteInCell.Centre, "M\-z\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")

                                For j = 0 To MyEdition.xSections.Count - 1
                                    InitialiseLigne(8, HLIGNE)
                                    AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, CStr(j + 1))
                                    AddCellule(tabCELL(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.xSections(j), Enum_TypeOfVariable.Length))
                                    If j = 0 Then
                                        AddCellule(tabCELL(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(2), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd(j, 0), Enum_TypeOfVariable.Force))
                                    End If
                                    If (j = MyEdition.xSections.Count - 1) And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(tabCELL(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(3), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd(j, 1), Enum_TypeOfVariable.Force))
                                    End If
                                    AddCellule(tabCELL(4), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.MEd(j), Enum_TypeOfVariable.Moment))
                                    ' The _zz shear columns follow the same dash rules as the main
                                    ' ones: no left value at the first section, and no right value
                                    ' at the last section when the member is simply supported.
                                    If j = 0 Then
                                        AddCellule(tabCELL(5), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(5), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd_zz(j, 0), Enum_TypeOfVariable.Force))
                                    End If
                                    If (j = MyEdition.xSections.Count - 1) And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(tabCELL(6), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(tabCELL(6), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.VEd_zz(j, 1), Enum_TypeOfVariable.Force))
                                    End If
                                    AddCellule(tabCELL(7), 15, PositionTexteInCell.Centre, GetStringInUnit(MyEdition.MEd_zz(j), Enum_TypeOfVariable.Moment))
                                    ' The page-break rule is the same as in the steel table, and
                                    ' the header is rebuilt with all eight columns.
                                    If nbLignes > 54 Then
                                        If j < MyEdition.xSections.Count - 1 Then
                                            FinTableau()

                                            SautePage()
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(sommetailles / 2), "00"))

                                            'Entête tableau
                                            InitialiseLigne(8, HLIGNEENTETE)
                                            AddCelluleFond(tabCELL(0), 15, PositionTexteInCell.Centre, "Section No.")
                                            AddCelluleFond(tabCELL(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(tabCELL(2), 15, PositionTexteInCell.Centre, "V\-z,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(3), 15, PositionTexteInCell.Centre, "V\-z,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(4), 15, PositionTexteInCell.Centre, "M\-y\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(tabCELL(5), 15, PositionTexteInCell.Centre, "V\-y,L\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(6), 15, PositionTexteInCell.Centre, "V\-y,R\= (" & tabForceUnits(indForceUnit) & ")")
                                            AddCelluleFond(tabCELL(7), 15, PositionTexteInCell.Centre, "M\-z\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        End If
                                    End If
                                Next
                            End If
                            ' Closes the last table that is still open, whether or not it was
                            ' split across pages.
                            FinTableau()
                            SauteLigne()
                            ' NIEd counts combinations whose table was printed and combinations
                            ' without forces. A page break follows each table until NIEd reaches
                            ' iCombi, the count of all checked combinations.
                            NIEd += 1
                            If NIEd < iCombi Then SautePage()
                        End If
                    End If
                End If
            Next
        End If

        ' Fire output depends only on the fire calculation flag and on having at least one ELF
        ' combination. It runs even when no ELU combination was checked.
        If MyMember.Fire.lCalculation = True Then
            If MyMember.CombinaisonsELF.Count > 0 Then
                FireEditionInternalForces(MyMember)
            End If
        End If
    End Sub

End Module
