' Writes the fire-situation internal-forces section of a calculation note for one member, and
' provides the shared helpers that emit titles, captions, images, line breaks and page breaks. For
' each checked fire combination, FireEditionInternalForces builds a readable combination formula,
' computes forces on a fresh cls_LoadCase, prints peak values and support reactions, and, at
' detail level 1 or more, a per-section table. Every helper that writes lines also adjusts the
' module-level nbLignes counter, and only SautePage resets it. Page breaks are decided by
' comparing nbLignes with the 54-line threshold used throughout this module, so any new output
' must update nbLignes to keep pagination right.
Imports A3C.Mod_Declarations
Partial Module Mod_CalculationSheet
    ''' <summary>
    ''' Row height passed to InitialiseLigne for each data row of the internal-force tables; header
    ''' rows use HLIGNEENTETE instead.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4
    ''' <summary>
    ''' Prints nothing when no fire combination of MyMember is checked; otherwise each checked
    ''' combination gets a level-3 title with its formula, then its peak forces and reactions, and
    ''' possibly a section table.
    ''' </summary>
    Private Sub FireEditionInternalForces(ByVal MyMember As cls_Member)
        Dim i As Integer, j As Integer, nbCheck As Integer = 0, k As Integer, _
        LoadCaseLigne As cls_LoadCase, MessageE As String, xMaxM As Double, xMaxN As Double, xMaxV As Double, MaxM As Double, MaxN As Double, MaxV As Double, _
        xMaxM_zz As Double, xMaxV_zz As Double, MaxM_zz As Double, MaxV_zz As Double
        Dim TabWidth() As Integer, TabTotalWidth As Integer, fichNDC As cls_LinesOfFile
        ' The count is needed up front both to skip the whole section and to know, through k, when
        ' the last combination is reached so no trailing page break is emitted.
        For i = 0 To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF.Item(i).IsChecked Then nbCheck += 1
        Next i
        If nbCheck > 0 Then
            ' Loads the language-specific text blocks under the fire internal-forces key; every
            ' later Bloc(...) lookup in this method depends on CreationBloc having filled Bloc
            ' first.
            fichNDC = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCFIREINTERNALFORCES")
            fichNDC.CreationBloc(Bloc)
            SautePage()
            AddTitre(1, Bloc("INTERNALFORCES"))
            'Adding a loop around combinations or load cases
            MessageE = String.Empty
            k = 0
            LoadCaseLigne = Nothing
            For i = 0 To MyMember.CombinaisonsELF.Count - 1
                If MyMember.CombinaisonsELF.Item(i).IsChecked Then
                    ' Builds the formula as Name = [c0]G + [cB]notation + other terms, for example
                    ' coefficients (1.00, 0.30, 0.00) with BasicLiveLoad = 1 give "Name = G+0.30"
                    ' followed by LoadCases(1).Notation, because index 1 is printed early and
                    ' index 2 is zero.
                    MessageE = MyMember.CombinaisonsELF.Item(i).Name & " = "
                    ' Compares formatted strings rather than numbers, so a coefficient such as
                    ' 0.999 formats to "1.00" and is left out just like an exact 1.
                    If Format(MyMember.CombinaisonsELF.Item(i).Coefficients(0), "0.00") <> Format(1, "0.00") Then
                        MessageE &= GetStringInUnit(MyMember.CombinaisonsELF.Item(i).Coefficients(0), Enum_TypeOfVariable.None, False)
                    End If
                    MessageE &= "G"
                    ' An upper bound of 0 means the combination holds only the permanent term, so
                    ' the formula ends at "G".
                    If MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0) > 0 Then
                        ' The basic live load term is written right after G, ahead of the other
                        ' variable terms, and only if its coefficient is non-zero.
                        If Math.Abs(MyMember.CombinaisonsELF.Item(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad)) > 0.0# Then
                            MessageE &= "+"
                            If Format(MyMember.CombinaisonsELF.Item(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad), "0.00") <> Format(1, "0.00") Then
                                MessageE &= Format(MyMember.CombinaisonsELF.Item(i).Coefficients(MyMember.CombinaisonsELF(i).BasicLiveLoad), "0.00")
                            End If
                            MessageE &= MyMember.LoadCases(MyMember.CombinaisonsELF.Item(i).BasicLiveLoad).Notation
                        End If
                        ' Starts at 1 because index 0 is the G coefficient already written; the
                        ' basic live load index is skipped here since it was written above.
                        For j = 1 To MyMember.CombinaisonsELF.Item(i).Coefficients.GetUpperBound(0)
                            If Not j = MyMember.CombinaisonsELF.Item(i).BasicLiveLoad And Math.Abs(MyMember.CombinaisonsELF.Item(i).Coefficients(j)) > 0.0# Then
                                MessageE &= "+"
                                If Format(MyMember.CombinaisonsELF.Item(i).Coefficients(j), "0.00") <> Format(1, "0.00") Then
                                    MessageE &= Format(MyMember.CombinaisonsELF.Item(i).Coefficients(j), "0.00")
                                End If
                                MessageE &= MyMember.LoadCases(j).Notation
                            End If
                        Next j
                    End If
                    AddTitre(3, MessageE)
                    ' A new cls_LoadCase is built from the combination's load case, sections are
                    ' defined before forces are computed, and the tables below read xSections, VEd
                    ' and MEd from this object.
                    LoadCaseLigne = New cls_LoadCase(MyMember.CombinaisonsELF.Item(i).LoadCase)
                    LoadCaseLigne.SectionsDefinition(MyMember)
                    LoadCaseLigne.InternalForces(MyMember)
                    ' Keeps whichever extreme is larger in absolute value together with its
                    ' position; a tie keeps the max side. Example: Mmax = 12 and Mmin = -15 give
                    ' MaxM = 15 at xMmin.
                    If Math.Abs(LoadCaseLigne.Mmax) >= Math.Abs(LoadCaseLigne.Mmin) Then
                        MaxM = Math.Abs(LoadCaseLigne.Mmax)
                        xMaxM = LoadCaseLigne.xMmax
                    Else
                        MaxM = Math.Abs(LoadCaseLigne.Mmin)
                        xMaxM = LoadCaseLigne.xMmin
                    End If
                    If Math.Abs(LoadCaseLigne.Vmax) >= Math.Abs(LoadCaseLigne.Vmin) Then
                        MaxV = Math.Abs(LoadCaseLigne.Vmax)
                        xMaxV = LoadCaseLigne.xVmax
                    Else
                        MaxV = Math.Abs(LoadCaseLigne.Vmin)
                        xMaxV = LoadCaseLigne.xVmin
                    End If
                    ' Only non-steel members get forces about the second axis; for steel the _zz
                    ' variables are not recomputed and are never printed.
                    If MyMember.ElementType <> Enum_ElementTypes.Steel Then
                        LoadCaseLigne.InternalForces_zz(MyMember)
                        If Math.Abs(LoadCaseLigne.Mmax_zz) >= Math.Abs(LoadCaseLigne.Mmin_zz) Then
                            MaxM_zz = Math.Abs(LoadCaseLigne.Mmax_zz)
                            xMaxM_zz = LoadCaseLigne.xMmax_zz
                        Else
                            MaxM_zz = Math.Abs(LoadCaseLigne.Mmin_zz)
                            xMaxM_zz = LoadCaseLigne.xMmin_zz
                        End If
                        If Math.Abs(LoadCaseLigne.Vmax_zz) >= Math.Abs(LoadCaseLigne.Vmin_zz) Then
                            MaxV_zz = Math.Abs(LoadCaseLigne.Vmax_zz)
                            xMaxV_zz = LoadCaseLigne.xVmax_zz
                        Else
                            MaxV_zz = Math.Abs(LoadCaseLigne.Vmin_zz)
                            xMaxV_zz = LoadCaseLigne.xVmin_zz
                        End If
                    End If
                    ' A combination with no forces prints only this line. It gets no reactions and
                    ' no table, but it still advances k.
                    If MyMember.CombinaisonsELF.Item(i).CheckIfNoForces Then
                        ' A no-force combination prints this single line instead of forces,
                        ' reactions or a table.
                        AddLigneNDC(TABW2 & Bloc("NOFORCE"))
                        k += 1
                    Else
                        ' The axial force is read straight from the combination's load case, not
                        ' from the LoadCaseLigne computed above.
                        AddLigneNDC(TABW2 & Bloc("NORMALFORCE") & " :\T40N\-fi,Ed\=\T45 = " & GetStringInUnit(MyMember.CombinaisonsELF.Item(i).LoadCase.AxialForce, Enum_TypeOfVariable.Force, True))
                        ' With bending about yy the main results are labelled V_z and M_y, and
                        ' non-steel members add the zz results labelled V_y and M_z on extra
                        ' lines.
                        If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :\T40|V\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxV, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xMaxV, Enum_TypeOfVariable.Length, True) & ")")
                            If MyMember.ElementType <> Enum_ElementTypes.Steel Then AddLigneNDC("\T40|V\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxV_zz, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xMaxV_zz, Enum_TypeOfVariable.Length, True) & ")")
                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :\T40|M\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxM, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMaxM, Enum_TypeOfVariable.Length, True) & ")")
                            If MyMember.ElementType <> Enum_ElementTypes.Steel Then AddLigneNDC("\T40|M\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxM_zz, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMaxM_zz, Enum_TypeOfVariable.Length, True) & ")")
                        Else
                            ' For any other bending axis the main results are labelled V_y and
                            ' M_z, and the zz results are not printed, even for non-steel members.
                            AddLigneNDC(TABW2 & Bloc("MAXIMALSHEAR") & " :\T40|V\-y,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxV, Enum_TypeOfVariable.Force, True) & " (x = " & GetStringInUnit(xMaxV, Enum_TypeOfVariable.Length, True) & ")")
                            AddLigneNDC(TABW2 & Bloc("MAXIMALMOMENT") & " :\T40|M\-z,fi,Ed\=|\-max\=\T45 = " & GetStringInUnit(MaxM, Enum_TypeOfVariable.Moment, True) & " (x = " & GetStringInUnit(xMaxM, Enum_TypeOfVariable.Length, True) & ")")
                        End If
                        SauteLigne()
                        ' Simply supported members print a vertical reaction at each end, plus the
                        ' second-axis reaction for non-steel; other supports print only the
                        ' left-end force and moment.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                AddLigneNDC(TABW2 & Bloc("REACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55 : R\-z,fi,L\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVL, Enum_TypeOfVariable.Force, True))
                            Else
                                AddLigneNDC(TABW2 & Bloc("REACTIONS") & " :\T40" & Bloc("LEFTEND") & "\T55 : R\-z,fi,L\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVL, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TAB01 & Bloc("LEFTEND") & "\T55 : R\-y,fi,L\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVL_zz, Enum_TypeOfVariable.Force, True))
                            End If
                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-fi,R\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVR, Enum_TypeOfVariable.Force, True))
                            Else
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-z,fi,R\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVR, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC("\TW2\T40" & Bloc("RIGHTEND") & "\T55 : R\-y,fi,R\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVR_zz, Enum_TypeOfVariable.Force, True))
                            End If
                        Else
                            ' Reaction force and moment both belong to the left end here; the
                            ' right end gets no line.
                            AddLigneNDC(TABW2 & Bloc("REACTIONS") & " :\T40R\-fi,L\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RVL, Enum_TypeOfVariable.Force, True))
                            AddLigneNDC(TABW2 & "\T40M\-fi,L\=\T45 = " & GetStringInUnit(LoadCaseLigne.Total_RML, Enum_TypeOfVariable.Moment, True))
                        End If
                        ' The section table is printed only at detail level 1 or higher; below
                        ' that, k is not advanced for combinations with forces, so no page breaks
                        ' are added between them.
                        If InformationMEMBER.NiveauNDC >= 1 Then
                            SauteLigne()
                            ' Starts a new page when fewer than four lines remain before the
                            ' threshold, so the table header is not left alone at the foot of a
                            ' page.
                            If nbLignes + 4 > 54 Then
                                SautePage()
                            End If
                            If MyMember.ElementType = Enum_ElementTypes.Steel Then
                                ' Five steel columns of width 12 total 60, so the table offset is
                                ' 50 - 30 = 20 and the tag becomes "\TABLEAU 20", centring it.
                                TabWidth = {12, 12, 12, 12, 12}
                                TabTotalWidth = 0
                                For j = 0 To TabWidth.GetUpperBound(0)
                                    TabTotalWidth += TabWidth(j)
                                Next
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TabTotalWidth / 2), "00"))
                                InitialiseLigne(5, HLIGNEENTETE)
                                AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(TabWidth(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(TabWidth(2), 15, PositionTexteInCell.Centre, "V\-fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(3), 15, PositionTexteInCell.Centre, "V\-fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(4), 15, PositionTexteInCell.Centre, "M\-fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                ' One row per section, numbered from 1; column j of VEd holds the
                                ' shear just left (0) or right (1) of that section.
                                For j = 0 To LoadCaseLigne.xSections.Count - 1
                                    InitialiseLigne(5, HLIGNE)
                                    AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, CStr(j + 1))
                                    AddCellule(TabWidth(1), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.xSections.Item(j), Enum_TypeOfVariable.Length, False))
                                    ' The first section has nothing to its left, so its left shear
                                    ' shows a dash.
                                    If j = 0 Then
                                        AddCellule(TabWidth(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(2), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd(j, 0), Enum_TypeOfVariable.Force, False))
                                    End If
                                    ' For a simply supported member the last section has nothing
                                    ' to its right, so its right shear shows a dash; other
                                    ' supports keep a value there.
                                    If j = LoadCaseLigne.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(TabWidth(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(3), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd(j, 1), Enum_TypeOfVariable.Force, False))
                                    End If
                                    AddCellule(TabWidth(4), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.MEd(j), Enum_TypeOfVariable.Moment, False))
                                    ' When the page overflows mid-table the table is closed, a
                                    ' page is started and the header is repeated; on the last row
                                    ' no break is made, so no empty table is left behind.
                                    If nbLignes > 54 AndAlso j < LoadCaseLigne.xSections.Count - 1 Then
                                        FinTableau()
                                        SautePage()
                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(TabTotalWidth / 2), "00"))
                                        InitialiseLigne(5, HLIGNEENTETE)
                                        AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, "Section No.")
                                        AddCelluleFond(TabWidth(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                        AddCelluleFond(TabWidth(2), 15, PositionTexteInCell.Centre, "V\-fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(3), 15, PositionTexteInCell.Centre, "V\-fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(4), 15, PositionTexteInCell.Centre, "M\-fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                    End If
                                Next
                                FinTableau()
                            Else
                                ' Eight non-steel columns of width 10 total 80, giving offset 50 -
                                ' 40 = 10 and "\TABLEAU 10".
                                TabWidth = {10, 10, 10, 10, 10, 10, 10, 10}
                                TabTotalWidth = 0
                                For j = 0 To TabWidth.GetUpperBound(0)
                                    TabTotalWidth += TabWidth(j)
                                Next
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(TabTotalWidth / 2), "00"))
                                InitialiseLigne(8, HLIGNEENTETE)
                                AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, "Section No.")
                                AddCelluleFond(TabWidth(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                AddCelluleFond(TabWidth(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(4), 15, PositionTexteInCell.Centre, "M\-y,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                ' The last three columns repeat the shear and moment layout for
                                ' the second axis from VEd_zz and MEd_zz, with the same dash rules
                                ' at the first and last sections.
                                AddCelluleFond(TabWidth(5), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(6), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                AddCelluleFond(TabWidth(7), 15, PositionTexteInCell.Centre, "M\-z,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                For j = 0 To LoadCaseLigne.xSections.Count - 1
                                    InitialiseLigne(8, HLIGNE)
                                    AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, CStr(j + 1))
                                    AddCellule(TabWidth(1), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.xSections.Item(j), Enum_TypeOfVariable.Length, False))
                                    If j = 0 Then
                                        AddCellule(TabWidth(2), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(2), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd(j, 0), Enum_TypeOfVariable.Force, False))
                                    End If
                                    If j = LoadCaseLigne.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(TabWidth(3), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(3), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd(j, 1), Enum_TypeOfVariable.Force, False))
                                    End If
                                    AddCellule(TabWidth(4), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.MEd(j), Enum_TypeOfVariable.Moment, False))
                                    If j = 0 Then
                                        AddCellule(TabWidth(5), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(5), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd_zz(j, 0), Enum_TypeOfVariable.Force, False))
                                    End If
                                    If j = LoadCaseLigne.xSections.Count - 1 And MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                        AddCellule(TabWidth(6), 15, PositionTexteInCell.Centre, "-")
                                    Else
                                        AddCellule(TabWidth(6), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.VEd_zz(j, 1), Enum_TypeOfVariable.Force, False))
                                    End If
                                    AddCellule(TabWidth(7), 15, PositionTexteInCell.Centre, GetStringInUnit(LoadCaseLigne.MEd_zz(j), Enum_TypeOfVariable.Moment, False))
                                    ' Same overflow handling as the steel table, repeating all
                                    ' eight header cells.
                                    If nbLignes > 54 AndAlso j < LoadCaseLigne.xSections.Count - 1 Then
                                        FinTableau()
                                        SautePage()
                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(TabTotalWidth / 2), "00"))
                                        InitialiseLigne(8, HLIGNEENTETE)
                                        AddCelluleFond(TabWidth(0), 15, PositionTexteInCell.Centre, "Section No.")
                                        AddCelluleFond(TabWidth(1), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                        AddCelluleFond(TabWidth(2), 15, PositionTexteInCell.Centre, "V\-z,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(3), 15, PositionTexteInCell.Centre, "V\-z,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(4), 15, PositionTexteInCell.Centre, "M\-y,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                        AddCelluleFond(TabWidth(5), 15, PositionTexteInCell.Centre, "V\-y,fi,L\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(6), 15, PositionTexteInCell.Centre, "V\-y,fi,R\= (" & tabForceUnits(indForceUnit) & ")")
                                        AddCelluleFond(TabWidth(7), 15, PositionTexteInCell.Centre, "M\-z,fi\= (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")")
                                    End If
                                Next
                                FinTableau()
                            End If
                            SauteLigne()
                            ' k counts combinations whose detail table was printed, and those without forces. A page
                            ' break follows each one until k reaches nbCheck, the number of
                            ' checked combinations.
                            k += 1
                            If k < nbCheck Then SautePage()
                        End If
                    End If
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Writes a numbered table caption; a continuation (lSuite = True) reuses the current table
    ''' number and adds the Mots(2) marker instead of incrementing nbTableaux.
    ''' </summary>
    Public Sub AddLegendeTableau(ByVal Pos As Integer, ByVal Legende As String, Optional ByVal lSuite As Boolean = False)
        If Not lSuite Then
            nbTableaux += 1
            ' Pos becomes part of the \L tag, for example Pos = 50 and the third table give "\L50
            ' " & Mots(1) & " 3 : " & Legende.
            MyNote.AddLigneInRapport("\L" & Pos & " " & Mots(1) & " " & nbTableaux & " : " & Legende)
        Else
            MyNote.AddLigneInRapport("\L" & Pos & " " & Mots(1) & " " & nbTableaux & " (" & Mots(2) & ") : " & Legende)
        End If
        ' A caption is counted as one and a half lines against the page threshold.
        nbLignes += 1.5
    End Sub
    ''' <summary>
    ''' Emits an image tag followed by a numbered figure caption; MynbLignes is the height of the
    ''' image in report lines and is used both for the fit test and for the running line count.
    ''' </summary>
    Public Sub AddImageNdC(ByVal MotCle As String, ByVal pLargeur As Double, ByVal MynbLignes As Double, ByVal lCadre As Boolean, ByVal Legende As String, Optional ByVal Argument As String = "")
        Dim Aspect As String, Caract As String
        ' Starts a new page first when the image would push nbLignes over 54, so an image is never
        ' split across pages.
        If nbLignes + MynbLignes > 54 Then
            SautePage()
        End If
        ' For pLargeur = 80 and MynbLignes = 12 the parameters read " 0 80 12 ", followed by CADRE
        ' or NOCADRE and the optional Argument.
        Caract = " 0 " & pLargeur & " " & MynbLignes & " "
        If lCadre Then
            Aspect = "CADRE"
        Else
            Aspect = "NOCADRE"
        End If
        Aspect &= " "
        MyNote.AddLigneInRapport("\IMG " & MotCle & Caract & Aspect & Argument)
        nbLignes += MynbLignes
        ' Figures are numbered in the order they are added, independently of the table counter
        ' used by AddLegendeTableau.
        nbFigures += 1
        MyNote.AddLigneInRapport("\L50 " & Mots(0) & " " & nbFigures & " : " & Legende)
    End Sub
    ''' <summary>
    ''' Writes a document title at the given level and adds space to the line count according to the
    ''' level.
    ''' </summary>
    Public Sub AddTitreDoc(Niveau As Integer, Titre As String)
        ' Calls MyNote.SauteLigne directly rather than the module's SauteLigne, so this blank line
        ' is not added to nbLignes.
        MyNote.SauteLigne()
        MyNote.AddLigneInRapport("\TI" & Niveau & Titre)
        ' Level 1 adds 2.5 lines and level 2 adds nothing, since the amount is 2.5 × (2 - Niveau).
        nbLignes += 2.5 * (2 - Niveau)
        ' A title written while the note still has a single page sets lPageGarde on the note.
        If MyNote.NombrePages = 1 Then MyNote.lPageGarde = True
    End Sub
    ''' <summary>
    ''' Page breaks must go through this method rather than MyNote.SautePage, because resetting
    ''' nbLignes to 0 is what every threshold test in this module relies on.
    ''' </summary>
    Public Sub SautePage()
        MyNote.SautePage()
        nbLignes = 0
    End Sub
    ''' <summary>
    ''' Keeps nbLignes in step with the blank line written to the note; calling MyNote.SauteLigne
    ''' directly would leave the counter behind.
    ''' </summary>
    Public Sub SauteLigne()
        MyNote.SauteLigne()
        nbLignes += 1
    End Sub
End Module
