Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Cell height of a 'normal' line.
    ''' </summary>

#Region "Deflections"

    ''' <summary>
    ''' Writes one deflection table per bending axis that applies, with one row per load case giving
    ''' the larger absolute deflection and the position where it occurs.
    ''' </summary>
    Private Sub EditionDeflections(ByVal MyMember As cls_Member, ByVal MySection As cls_Section)

        Dim MyText As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCDEFLECTIONS")

        MyText.CreationBloc(Bloc)

        SautePage()

        AddTitre(1, Bloc.Item("DEFLECTIONS"))

        SauteLigne()

        ' The three column widths add up to 55; that total sets the table offset in every
        ' "\TABLEAU" line.
        Dim tabLarg() As Integer = {15, 20, 20}
        Dim largeur As Integer
        For i As Integer = 0 To tabLarg.GetUpperBound(0)
            largeur += tabLarg(i)
        Next

        ' Skipped only when the member bends about zz alone. For BiAxial members both this table
        ' and the one below are written.
        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then

            ' Breaks the page first when the header plus a few rows would go past the 52-line
            ' limit.
            If nbLignes + 4 > MAXLIGNEPPAG Then
                SautePage()
            End If

            ' The offset is 50 - CInt(55 / 2). CInt rounds 27.5 half to even, giving 28, so the
            ' line reads "\TABLEAU 22".
            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))

            InitialiseLigne(3, HLIGNEENTETE)
            AddCelluleFond(tabLarg(0), 15, PositionTexteInCell.Centre, Bloc.Item("LOADCASE"))
            AddCelluleFond(tabLarg(1), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
            AddCelluleFond(tabLarg(2), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) & ")")

            Dim wMax, xWmax As Double

            For ic As Integer = 0 To MyMember.LoadCases.Count - 1
                ' SectionsDefinition is called before Deflections, which fills the Wmax, Wmin,
                ' xWmax and xWmin values read just below.
                MyMember.LoadCases(ic).SectionsDefinition(MyMember)
                MyMember.LoadCases(ic).Deflections(MyMember, EYOUNG * MySection.Iyy)

                ' Keeps whichever extreme is larger in absolute value, and a tie goes to Wmax. For
                ' example, Wmax = 0.004 and Wmin = -0.006 give wMax = 0.006 with xWmin, which is
                ' printed as "6.00".
                If Math.Abs(MyMember.LoadCases(ic).Wmax) >= Math.Abs(MyMember.LoadCases(ic).Wmin) Then
                    wMax = Math.Abs(MyMember.LoadCases(ic).Wmax)
                    xWmax = MyMember.LoadCases(ic).xWmax
                Else
                    wMax = Math.Abs(MyMember.LoadCases(ic).Wmin)
                    xWmax = MyMember.LoadCases(ic).xWmin
                End If

                InitialiseLigne(3, HLIGNE)
                AddCellule(tabLarg(0), 15, PositionTexteInCell.Centre, MyMember.LoadCases(ic).Notation)
                AddCellule(tabLarg(1), 15, PositionTexteInCell.Centre, Format(wMax * 1000.0, "0.00"))
                AddCellule(tabLarg(2), 15, PositionTexteInCell.Centre, GetStringInUnit(xWmax, Enum_TypeOfVariable.Length, False))
                ' The page breaks only when another row is still to come, so a new page never
                ' holds just a header. The header is written again on the new page.
                If nbLignes > MAXLIGNEPPAG AndAlso ic < MyMember.LoadCases.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))
                    InitialiseLigne(3, HLIGNEENTETE)
                    AddCelluleFond(tabLarg(0), 15, PositionTexteInCell.Centre, Bloc.Item("LOADCASE"))
                    AddCelluleFond(tabLarg(1), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
                    AddCelluleFond(tabLarg(2), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) & ")")

                End If
            Next
            FinTableau()
        End If

        ' Skipped only when the member bends about yy alone. This table uses Izz where the first
        ' table used Iyy.
        If MyMember.BendingAxis <> Enum_BendingAxis.yy Then

            If nbLignes + 4 > MAXLIGNEPPAG Then
                SautePage()
            End If

            AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))

            InitialiseLigne(3, HLIGNEENTETE)
            AddCelluleFond(tabLarg(0), 15, PositionTexteInCell.Centre, Bloc.Item("LOADCASE"))
            AddCelluleFond(tabLarg(1), 15, PositionTexteInCell.Centre, "w\-y,max\= (mm)")
            AddCelluleFond(tabLarg(2), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) & ")")

            Dim wMax, xWmax As Double

            For ic As Integer = 0 To MyMember.LoadCases.Count - 1
                MyMember.LoadCases(ic).SectionsDefinition(MyMember)

                ' BiAxial members read the _zz result fields. Other members use the same
                ' Deflections path as the first table, but with Izz.
                If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then

                    ' More than two lateral-restraint sections send the case to
                    ' ElasticAnalysis2D_zz. Otherwise the simply supported deflection routine is
                    ' used.
                    If MyMember.LateralRestraints.xSections.Count > 2 Then

                        ElasticAnalysis2D_zz(MyMember, MySection, MyMember.LoadCases(ic), frm_MAIN.txt_TagAnalyse2D)

                    Else

                        ' The member's support type is switched to SimplySupported only for the
                        ' Deflections_zz call and is restored immediately after, so later code
                        ' still sees the member's own support.
                        Dim initialSupport As Enum_TypeOfSupport = MyMember.TypeOfSupport
                        MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                        MyMember.LoadCases(ic).Deflections_zz(MyMember, EYOUNG * MySection.Izz)
                        MyMember.TypeOfSupport = initialSupport

                    End If

                    If Math.Abs(MyMember.LoadCases(ic).Wmax_zz) >= Math.Abs(MyMember.LoadCases(ic).Wmin_zz) Then
                        wMax = Math.Abs(MyMember.LoadCases(ic).Wmax_zz)
                        xWmax = MyMember.LoadCases(ic).xWmax_zz
                    Else
                        wMax = Math.Abs(MyMember.LoadCases(ic).Wmin_zz)
                        xWmax = MyMember.LoadCases(ic).xWmin_zz
                    End If
                Else
                    MyMember.LoadCases(ic).Deflections(MyMember, EYOUNG * MySection.Izz)

                    If Math.Abs(MyMember.LoadCases(ic).Wmax) >= Math.Abs(MyMember.LoadCases(ic).Wmin) Then
                        wMax = Math.Abs(MyMember.LoadCases(ic).Wmax)
                        xWmax = MyMember.LoadCases(ic).xWmax
                    Else
                        wMax = Math.Abs(MyMember.LoadCases(ic).Wmin)
                        xWmax = MyMember.LoadCases(ic).xWmin
                    End If

                End If

                InitialiseLigne(3, HLIGNE)
                AddCellule(tabLarg(0), 15, PositionTexteInCell.Centre, MyMember.LoadCases(ic).Notation)
                AddCellule(tabLarg(1), 15, PositionTexteInCell.Centre, Format(wMax * 1000.0, "0.00"))
                AddCellule(tabLarg(2), 15, PositionTexteInCell.Centre, GetStringInUnit(xWmax, Enum_TypeOfVariable.Length, False))
                ' Uses the same page-break rule as the first table and repeats the y-axis header.
                If nbLignes > MAXLIGNEPPAG AndAlso ic < MyMember.LoadCases.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(largeur / 2), "00"))
                    InitialiseLigne(3, HLIGNEENTETE)
                    AddCelluleFond(tabLarg(0), 15, PositionTexteInCell.Centre, Bloc.Item("LOADCASE"))
                    AddCelluleFond(tabLarg(1), 15, PositionTexteInCell.Centre, "w\-y,max\= (mm)")
                    AddCelluleFond(tabLarg(2), 15, PositionTexteInCell.Centre, "x (" + tabLengthUnits(indLengthUnit) & ")")

                End If
            Next
            FinTableau()
        End If

    End Sub

#End Region

End Module
