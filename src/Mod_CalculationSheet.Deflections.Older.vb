' Writes the deflections part of the calculation sheet. For each load case of the member, it
' defines the case's sections and computes deflections with 210000000 times the section inertia
' about the member's bending axis. It then writes one table row holding the larger-magnitude
' extreme deflection and its position. The table is centred from its total column width and
' restarts with headers on a new page once the line count passes 54.
Imports System.text.RegularExpressions
Partial Module Mod_CalculationSheet

    Public Const HLIGNE As Single = 1.4

#Region "Internal calculation sheet edition"

    Private Sub EditionDeflections(ByVal MyMember As cls_Member, ByVal MySection As cls_Section)

        Dim szx() As Integer, szt As Integer
        Dim wmax As Double, xwmax As Double

        Dim txt As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCDEFLECTIONS")
        txt.CreationBloc(Bloc)
        SautePage()
        AddTitre(1, Bloc("DEFLECTIONS"))
        SauteLigne()

        ' The widths total szt = 55, so the indent is 50 - CInt(27.5) = 50 - 28 = 22, because CInt
        ' rounds halves to even.
        szx = {15, 20, 20}
        szt = 0
        For i As Integer = 0 To szx.GetUpperBound(0)
            szt = szt + szx(i)
        Next
        If nbLignes + 4.0# > 54.0# Then SautePage()
        AddLigneNDC("\TABLEAU " & Format(50 - CInt(szt / 2.0#), "00"))

        InitialiseLigne(3, HLIGNEENTETE)
        AddCelluleFond(szx(0), 15, PositionTexteInCell.Centre, Bloc("LOADCASE"))
        AddCelluleFond(szx(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
        AddCelluleFond(szx(2), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
        For i As Integer = 0 To (MyMember.LoadCases.Count - 1)
            MyMember.LoadCases(i).SectionsDefinition(MyMember)
            If MyMember.BendingAxis = Enum_BendingAxis.yy Then
                MyMember.LoadCases(i).Deflections(MyMember, 210000000.0# * MySection.Iyy)
            Else
                MyMember.LoadCases(i).Deflections(MyMember, 210000000.0# * MySection.Izz)
            End If
            ' Keeps whichever extreme is larger in magnitude, and Wmax on a tie; for example, Wmax
            ' 0.002 and Wmin -0.005 give 5.00 mm at xWmin.
            If Math.Abs(MyMember.LoadCases(i).Wmax) >= Math.Abs(MyMember.LoadCases(i).Wmin) Then
                wmax = Math.Abs(MyMember.LoadCases(i).Wmax)
                xwmax = MyMember.LoadCases(i).xWmax
            Else
                wmax = Math.Abs(MyMember.LoadCases(i).Wmin)
                xwmax = MyMember.LoadCases(i).xWmin
            End If

            InitialiseLigne(3, HLIGNE)
            AddCellule(szx(0), 15, PositionTexteInCell.Centre, MyMember.LoadCases(i).Notation)
            AddCellule(szx(1), 15, PositionTexteInCell.Centre, Format(wmax * 1000, "0.00"))
            AddCellule(szx(2), 15, PositionTexteInCell.Centre, GetStringInUnit(xwmax, Enum_TypeOfVariable.Length, False))
            If nbLignes > 54 Then
                If i < MyMember.LoadCases.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(szt / 2.0#), "00"))
                    InitialiseLigne(3, HLIGNEENTETE)
                    AddCelluleFond(szx(0), 15, PositionTexteInCell.Centre, Bloc("LOADCASE"))
                    AddCelluleFond(szx(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                    AddCelluleFond(szx(2), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                End If
            End If

        Next
        FinTableau()

    End Sub

#End Region

End Module
