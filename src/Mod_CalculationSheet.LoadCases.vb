Imports Elnevik_Analys2D_A3C.Mod_Tools
Imports VB = Microsoft.VisualBasic

Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Row height passed to every InitialiseLigne call, so all tables share one row height.
    ''' </summary>

    ''' <summary>
    ''' Writes one titled block per load case in list order. Each block can hold self-weight (first
    ''' case only), axial force, end moments, uniform surface load, then point-load and
    ''' distributed-load tables. Which of these appear depends on tolerance checks and on the
    ''' member's bending axis.
    ''' </summary>
    Private Sub EditionLoadCases(ByVal MyMember As cls_Member)

        ' Local to this call and filled from the language file on every run. Any key read below
        ' that the block lacks makes Dictionary.Item throw KeyNotFoundException.
        Dim dictionary_language As New Dictionary(Of String, String)

        ' Reads the "#NDCLOADCASES" block of the language file given by GetLanguageNDCFileName.
        ' CreationBloc then fills the dictionary with the labels used throughout this method.
        Dim cls_language As New cls_LinesOfFile(Mod_Tools.GetLanguageNDCFileName, "#NDCLOADCASES")
        cls_language.CreationBloc(dictionary_language)

        'cas de charge
        AddTitre(2, dictionary_language.Item("LOADCASES"))

        'cas de charge permanent
        MyMember.LoadCases(0).Description = dictionary_language.Item("PERMANENT")

        'largeur des cellules pour les charges concentrées:
        '__________________________________________________
        Dim lFC() As Integer
        Dim l As Integer
        Dim largeurF As Integer
        ' Column widths for three-column point-load tables (No., x, F). The sum, largeurF = 45,
        ' later centres these tables.
        ReDim lFC(2)
        lFC(0) = 15
        lFC(1) = 15
        lFC(2) = 15

        ' largeurF starts at 0 because VB initialises Integer locals to zero, so the loop gives a
        ' plain sum: 15 + 15 + 15 = 45.
        For l = 0 To lFC.GetUpperBound(0)
            largeurF = largeurF + lFC(l)
        Next l

        'largeur des cellules pour les charges uniformément réparties:
        '_____________________________________________________________
        Dim lDL() As Integer
        ' Five widths of 15 give largeurq = 75. This is used by the five-column distributed-load
        ' tables and by their footnote line.
        ReDim lDL(4)
        lDL(0) = 15
        lDL(1) = 15
        lDL(2) = 15
        lDL(3) = 15
        lDL(4) = 15

        Dim m As Integer
        Dim largeurq As Integer

        For m = 0 To lDL.GetUpperBound(0)
            largeurq = largeurq + lDL(m)
        Next m

        'largeur des cellules pour les charges variant linéairement:
        '___________________________________________________________
        Dim lamD() As Integer
        ' Four widths of 15 give largeurD = 60. This is used only by the point-load table that has
        ' a position column.
        ReDim lamD(3)
        lamD(0) = 15
        lamD(1) = 15
        lamD(2) = 15
        lamD(3) = 15

        Dim n As Integer
        Dim largeurD As Integer

        For n = 0 To lamD.GetUpperBound(0)
            largeurD = largeurD + lamD(n)
        Next n

        'largeur des cellules pour les charges uniformément réparties variables:
        '_______________________________________________________________________
        Dim lVDL() As Integer
        ' Six widths of 15 give largeurVq = 90. This is used by the distributed-load table that
        ' has a position column.
        ReDim lVDL(5)
        lVDL(0) = 15
        lVDL(1) = 15
        lVDL(2) = 15
        lVDL(3) = 15
        lVDL(4) = 15
        lVDL(5) = 15

        Dim o As Integer
        Dim largeurVq As Integer

        For o = 0 To lVDL.GetUpperBound(0)
            largeurVq = largeurVq + lVDL(o)
        Next o

        'tableau charges
        For i As Integer = 0 To MyMember.LoadCases.Count - 1
            ' Cases are numbered from 1 on the sheet, for example index 0 prints as case 1. Case
            ' 0's Description was overwritten above with the PERMANENT label, so its title always
            ' shows that text.
            AddTitre(3, dictionary_language.Item("LOADCASE") & " " & (i + 1) & " : " & MyMember.LoadCases(i).Description _
                     & " (" & MyMember.LoadCases(i).Notation & ")")

            'poids propre
            If i = 0 Then
                ' Self-weight is written only once, inside the first case's block. The NOWEIGHT
                ' line appears when the member's weight is not included.
                If MyMember.WeightIsTakenIntoAccount Then
                    If MyMember.ElementType = Enum_ElementTypes.Steel Then
                        ' An index of -1 means no profile is selected yet. In that case only the
                        ' WEIGHTAUTO text is written, because there is no area to compute from.
                        If MyMember.indNDCProfile > -1 Then
                            ' Line weight is taken as section area times RHOACIER times GRAVITY,
                            ' divided by 1000. It is then formatted as a line force with its unit.
                            Dim pp_acier As Double = MyMember.SelectedProfiles(MyMember.indNDCProfile).Area * RHOACIER * GRAVITY / 1000
                            AddLigneNDC(TABW2 & dictionary_language.Item("WEIGHT") & " :" & TAB01 & GetStringInUnit(pp_acier, Enum_TypeOfVariable.LineForce, True))
                        Else
                            AddLigneNDC(TABW2 & dictionary_language.Item("WEIGHTAUTO"))
                        End If
                    Else
                        ' For a composite element, CompositeSection.density is printed as the line
                        ' weight without further computation.
                        Dim pp As Double = MyMember.CompositeSection.density
                        AddLigneNDC(TABW2 & dictionary_language.Item("WEIGHT") & " :" & TAB01 & GetStringInUnit(pp, Enum_TypeOfVariable.LineForce, True))
                    End If
                Else
                    AddLigneNDC(TABW2 & dictionary_language.Item("NOWEIGHT"))
                End If
                ' Blank line closes the self-weight entry. It is written for all three outcomes
                ' above.
                SauteLigne()
            End If

            'Effort axial
            If Math.Abs(MyMember.LoadCases(i).AxialForce) > 0.00001 Then
                ' Values with magnitude at or below 0.00001 count as zero, so a case with no axial
                ' force writes no axial line.
                AddLigneNDC(TABW2 & dictionary_language.Item("AXIALFORCE") & " :\T55N\-Ed\= = " & GetStringInUnit(MyMember.LoadCases(i).AxialForce, Enum_TypeOfVariable.Force, True))
                SauteLigne()
            End If

            'moment uniquement
            If Math.Abs(MyMember.LoadCases(i).EndMoments(0)) > 0.00001 Or Math.Abs(MyMember.LoadCases(i).EndMoments(1)) > 0.00001 Then
                ' The outer test guarantees at least one end moment is above tolerance. For simply
                ' supported members, a nonzero left moment heads the ENDMOMENTS line and a nonzero
                ' right moment follows on its own line. For any other support type, only
                ' EndMoments(1) is written.
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                    If Math.Abs(MyMember.LoadCases(i).EndMoments(0)) > 0.00001 Then
                        AddLigneNDC(TABW2 & dictionary_language.Item("ENDMOMENTS") & " :" & TAB01 & dictionary_language.Item("LEFTEND") & " :\T55M\-L\= = " & GetStringInUnit(MyMember.LoadCases(i).EndMoments(0), Enum_TypeOfVariable.Moment, True))
                        If Math.Abs(MyMember.LoadCases(i).EndMoments(1)) > 0.00001 Then
                            AddLigneNDC(TAB01 & dictionary_language.Item("RIGHTEND") & " :\T55M\-R\= = " & GetStringInUnit(MyMember.LoadCases(i).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                        End If
                    Else
                        ' Reached only when the left moment is within tolerance. By the outer
                        ' condition, the right moment must then exceed it. It is written without
                        ' the ENDMOMENTS label.
                        AddLigneNDC(TAB01 & dictionary_language.Item("RIGHTEND") & " :\T55M\-R\= = " & GetStringInUnit(MyMember.LoadCases(i).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                    End If
                Else
                    AddLigneNDC(TABW2 & dictionary_language.Item("ENDMOMENTS") & " :" & TAB01 & dictionary_language.Item("RIGHTEND") & " :\T55M\-R\= = " & GetStringInUnit(MyMember.LoadCases(i).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                End If
                SauteLigne()
            End If

            'charge uniformément répartie
            If Math.Abs(MyMember.LoadCases(i).UniformLoad(MyMember)) > 0.00001 Then
                ' The test uses the equivalent line load returned by UniformLoad, not
                ' SurfaceLoad itself. The first line shows the surface load p. The second shows q
                ' computed from the member, recomputed by a second call.
                AddLigneNDC(TABW2 & dictionary_language.Item("UNIFORMLOAD") & " :" & TAB01 & "p = " & GetStringInUnit(MyMember.LoadCases(i).SurfaceLoad, Enum_TypeOfVariable.SurfaceForce, True))
                AddLigneNDC(TAB01 & dictionary_language.Item("EQUIVALENTLOAD") & " :\T55 q = p(D\-1\= + D\-2\=)/2 = " & GetStringInUnit(MyMember.LoadCases(i).UniformLoad(MyMember), Enum_TypeOfVariable.LineForce, True))
                SauteLigne()
            End If

            'charges ponctuelles
            If MyMember.LoadCases(i).ConcentratedLoads.Count > 0 OrElse (MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso MyMember.LoadCases(i).ConcentratedLoads_zz.Count > 0) Then
                ' The header is written when the main list has loads, or when a biaxial member has
                ' loads in the zz list. The tables below repeat these checks separately.
                AddLigneNDC(TABW2 & dictionary_language.Item("CONCENTRATEDLOADS") & " :")
                SauteLigne()

                'selon yy
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    ' Main-list point loads for yy or biaxial bending. The table has four columns,
                    ' including where the load is applied.
                    If MyMember.LoadCases(i).ConcentratedLoads.Count > 0 Then
                        ' Keeps a table from starting at the page foot. For example, with nbLignes
                        ' at 49, 49 + 4 = 53 > 52, so the table starts on a new page.
                        If nbLignes + 4 > MAXLIGNEPPAG Then
                            SautePage()
                        End If

                        ' Left offset is 50 minus half the table width. Here 60 / 2 = 30 gives
                        ' "20". Format pads single digits, so an offset of 5 becomes "05".
                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurD / 2), "00"))
                        ' Header row with four shaded cells. The "\+*\=" in the x header marks the
                        ' asterisk that the FROMLEFTEND footnote explains.
                        InitialiseLigne(4, HLIGNE)
                        AddCelluleFond(lamD(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                        AddCelluleFond(lamD(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                        AddCelluleFond(lamD(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "F\-z\= (kN)")
                        AddCelluleFond(lamD(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("POSITION"))

                        For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                            InitialiseLigne(4, HLIGNE)
                            AddCellule(lamD(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                            AddCellule(lamD(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads(j).x, Enum_TypeOfVariable.Length, False))
                            AddCellule(lamD(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads(j).F, Enum_TypeOfVariable.Force, False))

                            ' The last cell depends on where the load acts. A value outside these
                            ' three cases writes no fourth cell for that row.
                            Select Case MyMember.LoadCases(i).ConcentratedLoads(j).LoadApplicationPoint
                                Case enu_LoadApplicationPoint.SupFlange
                                    AddCellule(lamD(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PTOP"))

                                Case enu_LoadApplicationPoint.InfFlange
                                    AddCellule(lamD(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PBOTTOM"))

                                Case enu_LoadApplicationPoint.CentreG
                                    AddCellule(lamD(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PCENTRE"))
                            End Select

                            ' After each row, an overfull page closes the table and reopens it on
                            ' the next page with the header repeated. The break is skipped after
                            ' the last row, so a new page never gets an empty table.
                            If nbLignes > MAXLIGNEPPAG Then
                                If j < MyMember.LoadCases(i).ConcentratedLoads.Count - 1 Then
                                    FinTableau()
                                    SautePage()
                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurD / 2), "00"))
                                    InitialiseLigne(4, HLIGNE)
                                    AddCelluleFond(lamD(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                    AddCelluleFond(lamD(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                                    AddCelluleFond(lamD(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "F\-z\= (kN)")
                                    AddCelluleFond(lamD(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("POSITION"))
                                End If
                            End If
                        Next
                        ' Closes the table whether or not it was split across pages.
                        FinTableau()
                    End If

                    'selon yz
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso MyMember.LoadCases(i).ConcentratedLoads_zz.Count > 0 Then
                        ' For biaxial members, the zz-list point loads get their own three-column
                        ' table without a position column. It uses largeurF, so the offset is 50 -
                        ' CInt(22.5) = 50 - 22 = 28, because CInt rounds halves to even.
                        If nbLignes + 4 > MAXLIGNEPPAG Then
                            SautePage()
                        End If

                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurF / 2), "00"))
                        InitialiseLigne(3, HLIGNE)
                        AddCelluleFond(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                        AddCelluleFond(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                        AddCelluleFond(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "Fy(kN)")

                        For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                            InitialiseLigne(3, HLIGNE)
                            AddCellule(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                            AddCellule(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads_zz(j).x, Enum_TypeOfVariable.Length, False))
                            AddCellule(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads_zz(j).F, Enum_TypeOfVariable.Force, False))

                            ' Same split rule as the main table. It uses the zz-list count, so the
                            ' break is skipped after that list's last row.
                            If nbLignes > MAXLIGNEPPAG Then
                                If j < MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1 Then
                                    FinTableau()
                                    SautePage()
                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurF / 2), "00"))
                                    InitialiseLigne(3, HLIGNE)
                                    AddCelluleFond(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                    AddCelluleFond(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                                    AddCelluleFond(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "Fy(kN)")
                                End If
                            End If
                        Next
                        FinTableau()
                    End If

                    ' A single footnote explaining the asterisk follows both tables. It is aligned
                    ' at the three-column offset "28".
                    AddLigneNDC("\T" & Format(50 - CInt(largeurF / 2), "00") & " (*) " & dictionary_language.Item("FROMLEFTEND"))
                    SauteLigne()

                Else
                    ' Members bending about zz only. For them the outer test means the main list
                    ' is non-empty. Its loads are shown in a three-column table without a position
                    ' column.
                    If nbLignes + 4 > MAXLIGNEPPAG Then
                        SautePage()
                    End If

                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurF / 2), "00"))
                    InitialiseLigne(3, HLIGNE)
                    AddCelluleFond(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                    AddCelluleFond(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "Fy(kN)")

                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                        InitialiseLigne(3, HLIGNE)
                        AddCellule(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                        AddCellule(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads(j).x, Enum_TypeOfVariable.Length, False))
                        AddCellule(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).ConcentratedLoads(j).F, Enum_TypeOfVariable.Force, False))

                        ' Same page-split rule, with the three-column header repeated after the
                        ' break.
                        If nbLignes > MAXLIGNEPPAG Then
                            If j < MyMember.LoadCases(i).ConcentratedLoads.Count - 1 Then
                                FinTableau()
                                SautePage()
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurF / 2), "00"))
                                InitialiseLigne(3, HLIGNE)
                                AddCelluleFond(lFC(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                AddCelluleFond(lFC(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x(m)\+*\=")
                                AddCelluleFond(lFC(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "Fy(kN)")
                            End If
                        End If
                    Next
                    FinTableau()

                    ' The footnote aligns with this table's offset. No blank line is added after
                    ' it in this branch.
                    AddLigneNDC("\T" & Format(50 - CInt(largeurF / 2), "00") & " (*) " & dictionary_language.Item("FROMLEFTEND"))
                End If
            End If

            'charges répartie/variables
            If MyMember.LoadCases(i).DistributedLoads.Count > 0 OrElse (MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso MyMember.LoadCases(i).DistributedLoads_zz.Count > 0) Then
                ' The same either-list test as for point loads decides whether the
                ' distributed-loads header appears.
                AddLigneNDC(TABW2 & dictionary_language.Item("DISTRIBUTEDLOADS") & " :")
                SauteLigne()

                'selon yy
                If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                    'charges uniformément réparties
                    If MyMember.LoadCases(i).DistributedLoads.Count > 0 Then
                        ' Main-list distributed loads for yy or biaxial bending. There are six
                        ' columns: start and end position, start and end intensity, and
                        ' application point.
                        If nbLignes + 4 > MAXLIGNEPPAG Then
                            SautePage()
                        End If

                        ' Offset from largeurVq: 90 / 2 = 45, so 50 - 45 gives "05".
                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurVq / 2), "00"))
                        InitialiseLigne(6, HLIGNE)
                        AddCelluleFond(lVDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                        AddCelluleFond(lVDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                        AddCelluleFond(lVDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1,z\=(kN/m)")
                        AddCelluleFond(lVDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                        AddCelluleFond(lVDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2,z\=(kN/m)")
                        AddCelluleFond(lVDL(5), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("POSITION"))

                        For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                            InitialiseLigne(6, HLIGNE)
                            AddCellule(lVDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                            AddCellule(lVDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).x1, Enum_TypeOfVariable.Length, False))
                            AddCellule(lVDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).q1, Enum_TypeOfVariable.LineForce, False))
                            AddCellule(lVDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).x2, Enum_TypeOfVariable.Length, False))
                            AddCellule(lVDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).q2, Enum_TypeOfVariable.LineForce, False))

                            ' Same application-point choice as for point loads. A value outside
                            ' the three cases leaves the row without its sixth cell.
                            Select Case MyMember.LoadCases(i).DistributedLoads(j).LoadApplicationPoint
                                Case enu_LoadApplicationPoint.SupFlange
                                    AddCellule(lVDL(5), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PTOP"))

                                Case enu_LoadApplicationPoint.InfFlange
                                    AddCellule(lVDL(5), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PBOTTOM"))

                                Case enu_LoadApplicationPoint.CentreG
                                    AddCellule(lVDL(5), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("PCENTRE"))
                            End Select

                            ' Splits the table across pages as above, repeating the six-column
                            ' header. Rows are never dropped, only moved to the next page.
                            If nbLignes > MAXLIGNEPPAG Then
                                If j < MyMember.LoadCases(i).DistributedLoads.Count - 1 Then
                                    FinTableau()
                                    SautePage()
                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurVq / 2), "00"))
                                    InitialiseLigne(6, HLIGNE)
                                    AddCelluleFond(lVDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                    AddCelluleFond(lVDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                                    AddCelluleFond(lVDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1,z\=(kN/m)")
                                    AddCelluleFond(lVDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                                    AddCelluleFond(lVDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2,z\=(kN/m)")
                                    AddCelluleFond(lVDL(5), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, dictionary_language.Item("POSITION"))
                                End If
                            End If
                        Next
                        ' Ends the main-list distributed table.
                        FinTableau()
                    End If

                    'selon zz
                    If MyMember.BendingAxis = Enum_BendingAxis.BiAxial AndAlso MyMember.LoadCases(i).DistributedLoads_zz.Count > 0 Then
                        ' Page-start check for the biaxial zz distributed table.
                        If nbLignes + 4 > MAXLIGNEPPAG Then
                            SautePage()
                        End If

                        ' Five columns without position. The header uses y subscripts for
                        ' intensities. The offset from largeurq is 50 - CInt(37.5) = 50 - 38 = 12,
                        ' because banker's rounding takes 37.5 up to the even 38.
                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurq / 2), "00"))
                        InitialiseLigne(5, HLIGNE)
                        AddCelluleFond(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                        AddCelluleFond(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                        AddCelluleFond(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1,y\=(kN/m)")
                        AddCelluleFond(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                        AddCelluleFond(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2,y\=(kN/m)")

                        For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                            InitialiseLigne(5, HLIGNE)
                            AddCellule(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                            AddCellule(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads_zz(j).x1, Enum_TypeOfVariable.Length, False))
                            AddCellule(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads_zz(j).q1, Enum_TypeOfVariable.LineForce, False))
                            AddCellule(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads_zz(j).x2, Enum_TypeOfVariable.Length, False))
                            AddCellule(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads_zz(j).q2, Enum_TypeOfVariable.LineForce, False))

                            ' Break test uses the zz-list count, so the header is never repeated
                            ' after that list's last row.
                            If nbLignes > MAXLIGNEPPAG Then
                                If j < MyMember.LoadCases(i).DistributedLoads_zz.Count - 1 Then
                                    FinTableau()
                                    SautePage()
                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurq / 2), "00"))
                                    InitialiseLigne(5, HLIGNE)
                                    AddCelluleFond(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                    AddCelluleFond(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                                    AddCelluleFond(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1,y\=(kN/m)")
                                    AddCelluleFond(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                                    AddCelluleFond(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2,y\=(kN/m)")
                                End If
                            End If
                        Next
                        FinTableau()
                    End If
                    ' A single asterisk footnote serves both distributed tables. It is aligned at
                    ' offset "12" from largeurq, whichever of the two tables were written.
                    AddLigneNDC("\T" & Format(50 - CInt(largeurq / 2), "00") & " (*) " & dictionary_language.Item("FROMLEFTEND"))

                Else
                    ' Members bending about zz only. Their main-list distributed loads appear in
                    ' five columns, with intensity headers that carry no axis subscript.
                    If nbLignes + 4 > MAXLIGNEPPAG Then
                        SautePage()
                    End If

                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurq / 2), "00"))
                    InitialiseLigne(5, HLIGNE)
                    AddCelluleFond(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                    AddCelluleFond(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                    AddCelluleFond(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1\=(kN/m)")
                    AddCelluleFond(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                    AddCelluleFond(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2\=(kN/m)")

                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                        InitialiseLigne(5, HLIGNE)
                        AddCellule(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, CStr(j + 1))
                        AddCellule(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).x1, Enum_TypeOfVariable.Length, False))
                        AddCellule(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).q1, Enum_TypeOfVariable.LineForce, False))
                        AddCellule(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).x2, Enum_TypeOfVariable.Length, False))
                        AddCellule(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, GetStringInUnit(MyMember.LoadCases(i).DistributedLoads(j).q2, Enum_TypeOfVariable.LineForce, False))

                        ' Same split rule, with the five-column header repeated on the new page.
                        If nbLignes > MAXLIGNEPPAG Then
                            If j < MyMember.LoadCases(i).DistributedLoads.Count - 1 Then
                                FinTableau()
                                SautePage()
                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeurq / 2), "00"))
                                InitialiseLigne(5, HLIGNE)
                                AddCelluleFond(lDL(0), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "No.")
                                AddCelluleFond(lDL(1), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-1\=(m)\+*\=")
                                AddCelluleFond(lDL(2), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-1\=(kN/m)")
                                AddCelluleFond(lDL(3), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "x\-2\=(m)\+*\=")
                                AddCelluleFond(lDL(4), 15, Mod_CalculationSheet.PositionTexteInCell.Centre, "q\-2\=(kN/m)")
                            End If
                        End If
                    Next
                    FinTableau()

                    ' Footnote at offset "12", matching this table's position.
                    AddLigneNDC("\T" & Format(50 - CInt(largeurq / 2), "00") & " (*) " & dictionary_language.Item("FROMLEFTEND"))
                End If
            End If
        Next i

        ' Empties the local label dictionary once every case is written. The dictionary is not
        ' used after this point.
        dictionary_language.Clear()
    End Sub

End Module
