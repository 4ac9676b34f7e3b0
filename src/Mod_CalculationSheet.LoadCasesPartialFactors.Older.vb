' Writes two sections of one member's calculation sheet: its load cases, and its partial factors
' with the design options chosen. Each routine first loads its localized labels from one block of
' the language file into a dictionary. It then writes titles, text lines and tables through the
' module's shared output helpers. The shared counter nbLignes is read against a limit of 54 to
' decide where page breaks go. Each label is looked up by key, and the Dictionary indexer throws
' KeyNotFoundException when the language block lacks a key.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Mod_CalculationSheet

#Region "Declarations"

    ''' <summary>
    ''' Row height passed to every InitialiseLigne call in both load tables of EditionLoadCases, so
    ''' changing it resizes all of their rows together.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4

#End Region

    '*** EditionLoadCases ***
    '
    'But : List in file "NDC.Ltx", in the calculation sheet, 
    '      loadcases of a member
    '
    'In : MyMember : member to check (cls_Member)
    '
    'Out : strFileNDC.txt file updated
    '*************************
    Private Sub EditionLoadCases(ByVal MyMember As cls_Member)


        'Resolve the language
        Dim IDNDCLoadCases As New Dictionary(Of String, String)
        ' CreationBloc fills the dictionary with key-to-text pairs from the "#NDCLOADCASES" block
        ' of the language file that GetLanguageNDCFileName selects.
        Dim m_LanguageParser As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCLOADCASES")
        m_LanguageParser.CreationBloc(IDNDCLoadCases)
        AddTitre(2, IDNDCLoadCases("LOADCASES"))
        ' Overwrites the first load case's description on the member object itself, so the title
        ' printed for case 1 shows this localized text; index 0 throws if the member has no load
        ' cases.
        MyMember.LoadCases(0).Description = IDNDCLoadCases("PERMANENT")

        'Loadcases declaration

        Dim largeurConcentratedLoads(), largeurDistributedLoads() As Integer
        Dim LargeurTot1, LargeurTot2, i, j As Integer
        Dim WeightForce, WeightForceCar, xL, x1, x2, q1, q2, F As Double
        Dim m, k As Integer

        'Table's width
        largeurConcentratedLoads = New Integer() {20, 15, 15}
        ' Summed column widths are used only to centre the table: 20 + 15 + 15 gives 50 for the
        ' concentrated-load table.
        For m = 0 To largeurConcentratedLoads.GetUpperBound(0)
            LargeurTot1 = LargeurTot1 + largeurConcentratedLoads(m)
        Next

        'Table's width
        largeurDistributedLoads = New Integer() {15, 15, 15, 15, 15}
        ' Five columns of 15 give 75 for the distributed-load table.
        For m = 0 To largeurDistributedLoads.GetUpperBound(0)
            LargeurTot2 = LargeurTot2 + largeurDistributedLoads(m)
        Next

        'For each loadcase of the member
        For j = 0 To MyMember.LoadCases.Count - 1

            'TITLE
            'Numbering of LoadCase
            AddTitre(3, IDNDCLoadCases("LOADCASE") & " " & j + 1 & " : " & MyMember.LoadCases(j).Description & " (" & MyMember.LoadCases(j).Notation & ")")

            'Self-weight
            If j = 0 Then
                ' Self-weight is reported only under the first load case, which is the one
                ' relabelled as permanent above.
                If MyMember.WeightIsTakenIntoAccount Then

                    'STEEL

                    If MyMember.ElementType = Enum_ElementTypes.Steel Then

                        'Lecture du poids de la poutre
                        If MyMember.indNDCProfile > -1 Then
                            WeightForce = MyMember.SelectedProfiles(MyMember.indNDCProfile).Area * RHOACIER * GRAVITY / 1000
                            AddLigneNDC(TABW2 & IDNDCLoadCases("WEIGHT") & " :" & TAB01 & GetStringInUnit(WeightForce, Enum_TypeOfVariable.LineForce, True))
                        Else
                            AddLigneNDC(TABW2 & IDNDCLoadCases("WEIGHTAUTO"))
                        End If

                        'COMPOSITE

                    Else
                        ' For composite members the density field is shown directly as a line
                        ' force, without the area-based product used for steel.
                        WeightForceCar = MyMember.CompositeSection.density
                        AddLigneNDC(TABW2 & IDNDCLoadCases("WEIGHT") & " :" & TAB01 & GetStringInUnit(WeightForceCar, Enum_TypeOfVariable.LineForce, True))
                    End If

                    'No
                Else
                    AddLigneNDC(TABW2 & IDNDCLoadCases("NOWEIGHT"))
                End If
                SauteLigne()
            End If

            'Action de la compression
            If Math.Abs(MyMember.LoadCases(j).AxialForce) > 0 Then
                ' Any nonzero axial force of either sign is listed; exactly zero skips both this
                ' line and its blank line.
                AddLigneNDC(TABW2 & IDNDCLoadCases("AXIALFORCE") & " :" & TAB02 & "N\-Ed\= = " & GetStringInUnit(MyMember.LoadCases(j).AxialForce, Enum_TypeOfVariable.Force, True))
                SauteLigne()
            End If

            'Endmoments
            If Math.Abs(MyMember.LoadCases(j).EndMoments(0)) > 0.000001 Or Math.Abs(MyMember.LoadCases(j).EndMoments(1)) > 0.000001 Then

                ' The outer test ignores moments of 1e-6 or less, but the inner tests compare with
                ' exactly 0. Simply supported members list the left end first and then the right
                ' end; every other support type lists only the right-end moment, so a left-end
                ' moment is never printed there.
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                    If Math.Abs(MyMember.LoadCases(j).EndMoments(0)) > 0 Then
                        AddLigneNDC(TABW2 & IDNDCLoadCases("ENDMOMENTS") & " :" & TAB01 & IDNDCLoadCases("LEFTEND") & " :" & TAB02 & "M\-L\= = " & GetStringInUnit(MyMember.LoadCases(j).EndMoments(0), Enum_TypeOfVariable.Moment, True))
                        If Math.Abs(MyMember.LoadCases(j).EndMoments(1)) > 0 Then
                            AddLigneNDC(TAB01 & IDNDCLoadCases("RIGHTEND") & " :" & TAB02 & "M\-R\= = " & GetStringInUnit(MyMember.LoadCases(j).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                        End If
                    Else
                        ' Reached when the left moment is exactly zero, so only the right end is
                        ' listed, indented with TAB01 and without the section label.
                        AddLigneNDC(TAB01 & IDNDCLoadCases("RIGHTEND") & " :" & TAB02 & "M\-R\= = " & GetStringInUnit(MyMember.LoadCases(j).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                    End If
                Else
                    AddLigneNDC(TABW2 & IDNDCLoadCases("ENDMOMENTS") & " :" & TAB01 & IDNDCLoadCases("RIGHTEND") & " :" & TAB02 & "M\-R\= = " & GetStringInUnit(MyMember.LoadCases(j).EndMoments(1), Enum_TypeOfVariable.Moment, True))
                End If

                SauteLigne()
            End If

            'Loads on current member
            'Uniform load
            If Math.Abs(MyMember.LoadCases(j)(MyMember)) > 0 Then
                ' The gate tests the line load obtained by indexing the load case with the member,
                ' not SurfaceLoad. The surface load p is printed first and that line load second
                ' as q; the formula text beside it is fixed label text.
                AddLigneNDC(TABW2 & IDNDCLoadCases("UNIFORMLOAD") & " :" & TAB01 & "p = " & GetStringInUnit(MyMember.LoadCases(j).SurfaceLoad, Enum_TypeOfVariable.SurfaceForce, True))
                AddLigneNDC(TAB01 & IDNDCLoadCases("EQUIVALENTLOAD") & " :" & TAB02 & " q = p(D\-1\= + D\-2\=)/2 = " & GetStringInUnit(MyMember.LoadCases(j)(MyMember), Enum_TypeOfVariable.LineForce, True))
                SauteLigne()
            End If

            'Concentrated loads
            'TITLE
            If MyMember.LoadCases(j).ConcentratedLoads.Count > 0 Then
                AddLigneNDC(TABW2 & IDNDCLoadCases("CONCENTRATEDLOADS") & " :")
                SauteLigne()

                'Check the blank space. If not enough, go to a new page
                If nbLignes + 4 > 54 Then
                    ' Four lines are reserved for the title and header rows. For example, nbLignes
                    ' = 50 stays on the page because 54 is not above 54, while 51 gives 55 and
                    ' forces a new page.
                    SautePage()
                End If

                ' The left offset centres the table: 50 - CInt(50 / 2) = 25, formatted as "25".
                ' For the distributed table, 75 / 2 = 37.5, which CInt rounds to even as 38,
                ' giving 12.
                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTot1 / 2), "00"))
                ' Two header rows are drawn with AddCelluleFond: localized labels first, then
                ' fixed symbol and unit text. Data rows use AddCellule.
                InitialiseLigne(3, HLIGNE)
                AddCelluleFond(largeurConcentratedLoads(0), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("CONCENTRATEDLOAD"))
                AddCelluleFond(largeurConcentratedLoads(1), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                AddCelluleFond(largeurConcentratedLoads(2), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                InitialiseLigne(3, HLIGNE)
                AddCelluleFond(largeurConcentratedLoads(0), 13, PositionTexteInCell.Centre, "No.")
                AddCelluleFond(largeurConcentratedLoads(1), 13, PositionTexteInCell.Centre, "x(m)")
                AddCelluleFond(largeurConcentratedLoads(2), 13, PositionTexteInCell.Centre, "F(kN)")

                For i = 0 To MyMember.LoadCases(j).ConcentratedLoads.Count - 1
                    InitialiseLigne(3, HLIGNE)
                    ' Loads are numbered from 1. Position and intensity are formatted by
                    ' GetStringInUnit with the False flag, unlike the text lines above, which pass
                    ' True.
                    AddCellule(largeurConcentratedLoads(0), 15, PositionTexteInCell.Centre, "" & i + 1)
                    xL = MyMember.LoadCases(j).ConcentratedLoads(i).x
                    F = MyMember.LoadCases(j).ConcentratedLoads(i).F
                    AddCellule(largeurConcentratedLoads(1), 15, PositionTexteInCell.Centre, GetStringInUnit(xL, Enum_TypeOfVariable.Length, False))
                    AddCellule(largeurConcentratedLoads(2), 15, PositionTexteInCell.Centre, GetStringInUnit(F, Enum_TypeOfVariable.Force, False))

                    ' After each data row, if the page limit is passed and more loads remain, the
                    ' table is closed, the page broken and both header rows redrawn, so every page
                    ' of a long table has headers. After the last row no break is made here, so
                    ' the footnote follows even on a full page.
                    If nbLignes > 54 Then
                        If i < MyMember.LoadCases(j).ConcentratedLoads.Count - 1 Then
                            FinTableau()
                            SautePage()
                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTot1 / 2), "00"))
                            InitialiseLigne(3, HLIGNE)
                            AddCelluleFond(largeurConcentratedLoads(0), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("CONCENTRATEDLOAD"))
                            AddCelluleFond(largeurConcentratedLoads(1), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                            AddCelluleFond(largeurConcentratedLoads(2), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                            InitialiseLigne(3, HLIGNE)
                            AddCelluleFond(largeurConcentratedLoads(0), 13, PositionTexteInCell.Centre, "No.")
                            AddCelluleFond(largeurConcentratedLoads(1), 13, PositionTexteInCell.Centre, "x(m)")
                            AddCelluleFond(largeurConcentratedLoads(2), 13, PositionTexteInCell.Centre, "F(kN)")
                        End If
                    End If
                Next i

                ' The table must be closed before the footnote. The footnote explains the asterisk
                ' on the location header and uses the same offset as the table.
                FinTableau()
                AddLigneNDC("\T" & Format(50 - CInt(LargeurTot1 / 2), "00") & " (*) " & IDNDCLoadCases("FROMLEFTEND"))
                SauteLigne()
            End If

            'Distributed loads
            'Title
            If MyMember.LoadCases(j).DistributedLoads.Count > 0 Then
                AddLigneNDC(TABW2 & IDNDCLoadCases("DISTRIBUTEDLOADS") & " :")
                SauteLigne()

                'Check the blank space. If not enough, go to a new page
                If nbLignes + 4 > 54 Then
                    SautePage()
                End If

                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTot2 / 2), "00"))
                InitialiseLigne(5, HLIGNE)
                AddCelluleFond(largeurDistributedLoads(0), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("DISTRIBUTEDLOAD"))
                AddCelluleFond(largeurDistributedLoads(1), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                AddCelluleFond(largeurDistributedLoads(2), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                AddCelluleFond(largeurDistributedLoads(3), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                AddCelluleFond(largeurDistributedLoads(4), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                InitialiseLigne(5, HLIGNE)
                AddCelluleFond(largeurDistributedLoads(0), 13, PositionTexteInCell.Centre, "No.")
                AddCelluleFond(largeurDistributedLoads(1), 13, PositionTexteInCell.Centre, "x\-1\=(m)")
                AddCelluleFond(largeurDistributedLoads(2), 13, PositionTexteInCell.Centre, "q\-1\=(kN/m)")
                AddCelluleFond(largeurDistributedLoads(3), 13, PositionTexteInCell.Centre, "x\-2\=(m)")
                AddCelluleFond(largeurDistributedLoads(4), 13, PositionTexteInCell.Centre, "q\-2\=(kN/m)")


                ' Mirrors the concentrated-load loop with five columns: each distributed load has
                ' a start point (x1, q1) and an end point (x2, q2), and lengths and line forces
                ' are formatted separately.
                For k = 0 To MyMember.LoadCases(j).DistributedLoads.Count - 1
                    InitialiseLigne(5, HLIGNE)
                    AddCellule(largeurDistributedLoads(0), 15, PositionTexteInCell.Centre, "" & k + 1)
                    x1 = MyMember.LoadCases(j).DistributedLoads(k).x1
                    q1 = MyMember.LoadCases(j).DistributedLoads(k).q1
                    x2 = MyMember.LoadCases(j).DistributedLoads(k).x2
                    q2 = MyMember.LoadCases(j).DistributedLoads(k).q2
                    AddCellule(largeurDistributedLoads(1), 15, PositionTexteInCell.Centre, GetStringInUnit(x1, Enum_TypeOfVariable.Length, False))
                    AddCellule(largeurDistributedLoads(2), 15, PositionTexteInCell.Centre, GetStringInUnit(q1, Enum_TypeOfVariable.LineForce, False))
                    AddCellule(largeurDistributedLoads(3), 15, PositionTexteInCell.Centre, GetStringInUnit(x2, Enum_TypeOfVariable.Length, False))
                    AddCellule(largeurDistributedLoads(4), 15, PositionTexteInCell.Centre, GetStringInUnit(q2, Enum_TypeOfVariable.LineForce, False))

                    ' Same mid-table page break as for concentrated loads, using the 75-wide
                    ' offset and the five-column headers.
                    If nbLignes > 54 Then
                        If k < MyMember.LoadCases(j).DistributedLoads.Count - 1 Then
                            FinTableau()
                            SautePage()
                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTot2 / 2), "00"))
                            InitialiseLigne(5, HLIGNE)
                            AddCelluleFond(largeurDistributedLoads(0), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("DISTRIBUTEDLOAD"))
                            AddCelluleFond(largeurDistributedLoads(1), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                            AddCelluleFond(largeurDistributedLoads(2), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                            AddCelluleFond(largeurDistributedLoads(3), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("LOCATION") & "*")
                            AddCelluleFond(largeurDistributedLoads(4), 7, PositionTexteInCell.Centre, "" & IDNDCLoadCases("INTENSITY"))
                            InitialiseLigne(5, HLIGNE)
                            AddCelluleFond(largeurDistributedLoads(0), 13, PositionTexteInCell.Centre, "No.")
                            AddCelluleFond(largeurDistributedLoads(1), 13, PositionTexteInCell.Centre, "x\-1\=(m)")
                            AddCelluleFond(largeurDistributedLoads(2), 13, PositionTexteInCell.Centre, "q\-1\=(kN/m)")
                            AddCelluleFond(largeurDistributedLoads(3), 13, PositionTexteInCell.Centre, "x\-2\=(m)")
                            AddCelluleFond(largeurDistributedLoads(4), 13, PositionTexteInCell.Centre, "q\-2\=(kN/m)")
                        End If
                    End If
                Next k

                FinTableau()
                ' Unlike the concentrated-load section, no blank line is added after this
                ' footnote.
                AddLigneNDC("\T" & Format(50 - CInt(LargeurTot2 / 2), "00") & " (*) " & IDNDCLoadCases("FROMLEFTEND"))
            End If

        Next j

        ' Empties the local label dictionary before the routine returns.
        IDNDCLoadCases.Clear()

    End Sub

    '*** EditionCoefficientsGamma ***
    '
    'But : List in file "NDC.Ltx", in the calculation sheet, 
    '      partial factors
    '
    'In : MyMember : member to check (cls_Member)
    '
    'Out : strFileNDC.txt file updated
    '*************************
    Private Sub EditionCoefficientsGamma(ByVal MyMember As cls_Member)

        'Resolve the language
        Dim IDNDCGammas As New Dictionary(Of String, String)
        ' Uses the "#NDCGAMMA" block of the same language file, so these labels are separate from
        ' the load-case labels.
        Dim m_LanguageParser As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCGAMMA")
        m_LanguageParser.CreationBloc(IDNDCGammas)

        'Display partial factors

        'TITLE
        AddTitre(2, IDNDCGammas("PARTIALFACTORS"))

        'Loads
        AddLigneNDC(TABW2 & IDNDCGammas("LOADS") & " :\T45\Sg\s\-G,sup\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaGSup, "0.00"))
        ' Every partial factor is formatted with "0.00", so 1.35 prints as "1.35" and 1.5 prints
        ' as "1.50".
        AddLigneNDC("\T45\Sg\s\-G,inf\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaGInf, "0.00"))
        AddLigneNDC("\T45\Sg\s\-Q\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaQ, "0.00"))

        SauteLigne()

        'Resistance
        AddLigneNDC(TABW2 & IDNDCGammas("RESISTANCE") & " :\T45\Sg\s\-M0\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaM0, "0.00"))
        AddLigneNDC("\T45\Sg\s\-M1\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaM1, "0.00"))

        SauteLigne()

        'Fire
        If MyMember.Fire.lCalculation Then
            ' The three fire factors and their blank line are written only when the member's fire
            ' calculation flag is set.
            AddLigneNDC(TABW2 & IDNDCGammas("FIRE") & " :\T45\Sg\s\-M,fi," & IDNDCGammas("CONCRETE") & "\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaMfi_concrete, "0.00"))
            AddLigneNDC("\T45\Sg\s\-M,fi," & IDNDCGammas("STEEL") & "\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaMfi_steel, "0.00"))
            AddLigneNDC("\T45\Sg\s\-M,fi," & IDNDCGammas("REINFORCINGBARS") & "\=" & TAB02 & " = " & VB.Format(MyMember.Gamma.GammaMfi_reinforcingbars, "0.00"))
            SauteLigne()
        End If

        'Parameters n°1
        Select Case MyMember.ECFactors.SteelStandard
            ' Only these two standards write a line, and ListeNorme is indexed by the enum value.
            ' Any other SteelStandard writes nothing here, but the blank line at 290 is still
            ' added.
            Case enu_SteelStandard.EN10025_2
                AddLigneNDC(TABW2 & IDNDCGammas("NORM") & " " & ListeNorme(MyMember.ECFactors.SteelStandard))
            Case enu_SteelStandard.EN1993_1_1
                AddLigneNDC(TABW2 & IDNDCGammas("NORM") & " " & ListeNorme(MyMember.ECFactors.SteelStandard) & " " & IDNDCGammas("TABLE"))
        End Select
        SauteLigne()

        'Parameters n°2
        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            ' Only the Eurocodes value prints the "no annexes" label; every other value prints the
            ' French annex label.
            AddLigneNDC(TABW2 & IDNDCGammas("NATIONALANNEXES") & ": " & TAB02 & IDNDCGammas("NO"))
        Else
            AddLigneNDC(TABW2 & IDNDCGammas("NATIONALANNEXES") & ": " & TAB02 & IDNDCGammas("FRENCHANNEXES"))
        End If
        SauteLigne()

        'Plastic moment
        If MyMember.ECFactors.PlasticMoment = Enum_PlasticMoment.Exact Then
            ' Exact gives the exact label; every other value of PlasticMoment prints the
            ' simplified one.
            AddLigneNDC(TABW2 & IDNDCGammas("PLASTICMOMENT") & ": " & IDNDCGammas("EXACT"))
        Else
            AddLigneNDC(TABW2 & IDNDCGammas("PLASTICMOMENT") & ": " & IDNDCGammas("SIMPLIFIED"))
        End If
        SauteLigne()


        'STEEL

        If MyMember.ElementType = Enum_ElementTypes.Steel Then

            'Bending
            If MyMember.ECFactors.BucklingM = Enum_BucklingM.Clause6322 Then
                ' This block runs for steel members only, so composite members show neither the
                ' bending clause nor the interaction annex.
                AddLigneNDC(TABW2 & IDNDCGammas("BENDING") & " " & IDNDCGammas("CLAUSE") & " 6.3.2.2 (EN 1993-1-1)")
            Else
                AddLigneNDC(TABW2 & IDNDCGammas("BENDING") & " " & IDNDCGammas("CLAUSE") & " 6.3.2.3 (EN 1993-1-1)")
            End If
            SauteLigne()

            'Parameters Interaction
            If MyMember.ECFactors.BucklingMN = Enum_BucklingMN.AnnexeA Then
                ' AnnexeA prints annex A; any other BucklingMN value prints annex B.
                AddLigneNDC(TABW2 & IDNDCGammas("INTERACTION") & " k\-ij\= " & IDNDCGammas("USING") & ": " & TAB02 & IDNDCGammas("ANNEX") & " A")
            Else
                AddLigneNDC(TABW2 & IDNDCGammas("INTERACTION") & " k\-ij\= " & IDNDCGammas("USING") & ": " & TAB02 & IDNDCGammas("ANNEX") & " B")
            End If
            SauteLigne()

        End If

        'Shear
        AddLigneNDC(TABW2 & IDNDCGammas("SHEAR") & ":" & TAB02 & "\Sh\s = " & VB.Format(MyMember.ECFactors.Eta, "0.00"))
        SauteLigne()

        'STEEL

        If MyMember.ElementType = Enum_ElementTypes.Steel Then

            'Check the deflections
            If MyMember.ECFactors.DeflectionsCheck Then
                ' The limit is Length / WmaxLim * 100, followed by a literal " cm". For example,
                ' Length 6 with WmaxLim 250 gives 6 / 250 * 100 = 2.4. The ratio is formatted with
                ' "0", and the product is passed with Enum_TypeOfVariable.None.
                AddLigneNDC(TABW2 & IDNDCGammas("LIMITDEFLECTIONS") & ": " & TAB02 & "w\-max\= <= L/" & VB.Format(MyMember.ECFactors.WmaxLim, "0") & " = " & GetStringInUnit(MyMember.Length / MyMember.ECFactors.WmaxLim * 100, Enum_TypeOfVariable.None, False) & " cm")
                ' The w3 limit uses the same arithmetic with W3Lim in place of WmaxLim.
                AddLigneNDC(TAB02 & "w\-3\= <= L/" & VB.Format(MyMember.ECFactors.W3Lim, "0") & " = " & GetStringInUnit(MyMember.Length / MyMember.ECFactors.W3Lim * 100, Enum_TypeOfVariable.None, False) & " cm")
            Else
                AddLigneNDC(TABW2 & IDNDCGammas("NODEFLECTIONSCHECKING"))
            End If
            SauteLigne()

            'Check vibrations
            If MyMember.ECFactors.VibrationsCheck Then
                ' The frequency limit is shown with two decimals and the live-load share as a
                ' whole percentage. No blank line follows this block.
                AddLigneNDC(TABW2 & IDNDCGammas("LIMITFREQUENCIES") & ": " & TAB02 & "f >= f\-lim\= = " & VB.Format(MyMember.ECFactors.FLim, "0.00") & " Hz")
                AddLigneNDC(TAB02 & IDNDCGammas("LIVELOAD") & ": " & VB.Format(MyMember.ECFactors.LiveLoadsPercent, "0") & "% ")
            Else
                AddLigneNDC(TABW2 & IDNDCGammas("NOVIBRATIONSCHECKING"))
            End If

        End If
        ' Empties the local label dictionary before returning.
        IDNDCGammas.Clear()

    End Sub


End Module
