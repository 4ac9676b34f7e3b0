' Writes a calculation report line by line through MyNote, keeping a running count in nbLignes so
' that headings and text lines call SautePage once the count passes 54. Headings get hierarchical
' numbers from the MyNote.IndTitre counters. Tables are emitted as an LTAB row record, CELL or
' CELF cell records and an \ETA end marker. EditionFluage uses these helpers to print the concrete
' creep parameters of a composite section, with labels read from a language file block.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Module Mod_CalculationSheet
    ''' <summary>
    ''' Niveau 1 to 3 selects counter IndTitre(Niveau - 1), which is incremented, and every deeper
    ''' counter up to slot 2 is reset. After counters 1,2,3, a level-1 heading leaves 2,0,0. Niveau
    ''' must be at least 1.
    ''' </summary>
    Public Sub AddTitre(ByVal Niveau As Integer, ByVal Titre As String)

        Dim Chaine As String, i As Integer

        Call MyNote.SauteLigne()
        ' The / operator does floating division, so a heading reserves 3 lines at level 1, 2.5 at
        ' level 2 and about 2.33 at level 3 before the page test.
        nbLignes = nbLignes + (2 + CSng(1 / Niveau))
        If nbLignes > 54 Then Call SautePage()

        Chaine = ""
        MyNote.IndTitre(Niveau - 1) = MyNote.IndTitre(Niveau - 1) + 1
        For i = Niveau To 2
            MyNote.IndTitre(i) = 0
        Next i
        Chaine = MyNote.GetNumerotationTitre(Niveau) & " - "
        MyNote.AddLigneInRapport("\W0" & Niveau & Chaine & Titre)
    End Sub
    ''' <summary>
    ''' Each call counts one line, and the page test runs before the line is added, so the page
    ''' break comes first and the line follows it.
    ''' </summary>
    Public Sub AddLigneNDC(ByVal Ligne As String)
        nbLignes = nbLignes + 1
        If nbLignes > 54 Then Call SautePage()
        MyNote.AddLigneInRapport(Ligne)
    End Sub
    ''' <summary>
    ''' The result starts from a load case built from LoadCases(0) and adds Psi2 times the case at
    ''' indLiveLoadCase. An index of 0 or less adds nothing. Psi2 is the percentage divided by 100,
    ''' so 30 % gives 0.3, and a live axial force of 50 adds 15.
    ''' </summary>
    Private Function LoadsCombinationForVibrationsCheck(ByVal MyMember As cls_Member, ByVal indLiveLoadCase As Integer) As cls_LoadCase

        Dim i As Integer, j As Integer, Psi2 As Double
        Dim TmpLoadCase As New cls_LoadCase(MyMember.LoadCases(0))

        Psi2 = MyMember.ECFactors.LiveLoadsPercent / 100

        If indLiveLoadCase > 0 Then
            With TmpLoadCase
                .AxialForce = .AxialForce + Psi2 * MyMember.LoadCases(indLiveLoadCase).AxialForce
                .EndMoments(0) = .EndMoments(0) + Psi2 * MyMember.LoadCases(indLiveLoadCase).EndMoments(0)
                .EndMoments(1) = .EndMoments(1) + Psi2 * MyMember.LoadCases(indLiveLoadCase).EndMoments(1)
                .SurfaceLoad = .SurfaceLoad + Psi2 * MyMember.LoadCases(indLiveLoadCase).SurfaceLoad
            End With
            ' Point and distributed loads are appended, not summed. Each one is rebuilt from the
            ' live-case item, and then F, or q1 and q2, is multiplied by Psi2 on the appended
            ' object.
            For i = 0 To MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads.Count - 1
                TmpLoadCase.ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads(i)))
                TmpLoadCase.ConcentratedLoads(TmpLoadCase.ConcentratedLoads.Count - 1).F = Psi2 * TmpLoadCase.ConcentratedLoads(TmpLoadCase.ConcentratedLoads.Count - 1).F
            Next i
            For j = 0 To MyMember.LoadCases(indLiveLoadCase).DistributedLoads.Count - 1
                TmpLoadCase.DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(indLiveLoadCase).DistributedLoads(j)))
                TmpLoadCase.DistributedLoads(TmpLoadCase.DistributedLoads.Count - 1).q1 = Psi2 * TmpLoadCase.DistributedLoads(TmpLoadCase.DistributedLoads.Count - 1).q1
                TmpLoadCase.DistributedLoads(TmpLoadCase.DistributedLoads.Count - 1).q2 = Psi2 * TmpLoadCase.DistributedLoads(TmpLoadCase.DistributedLoads.Count - 1).q2
            Next j
        End If

        LoadsCombinationForVibrationsCheck = TmpLoadCase

    End Function

    Enum PositionTexteInCell
        Centre
        Gauche
        Droite
    End Enum

    ''' <summary>
    ''' The flags are powers of two, so they combine with Or into one mask for AddCellule. For
    ''' example, Gauche Or Bas is 9, and Tous (15) is all four sides.
    ''' </summary>
    Public Class Bordures
        Public Const Aucun As Integer = 0
        Public Const Gauche As Integer = 1
        Public Const Haut As Integer = 2
        Public Const Droite As Integer = 4
        Public Const Bas As Integer = 8
        Public Const Tous As Integer = 15
    End Class
    Private Enum enu_Mots
        Figure
        Tableau
        Suite
    End Enum

    ''' <summary>
    ''' The row height is added to nbLignes so that later AddTitre or AddLigneNDC page tests include
    ''' it, but this method runs no test itself.
    ''' </summary>
    Public Sub InitialiseLigne(ByVal NombreCellules As Integer, ByVal hLigne As Single)
        MyNote.AddLigneInRapport("LTAB " & NombreCellules.ToString & " " & hLigne.ToString)
        nbLignes += hLigne
    End Sub
    ''' <summary>
    ''' The text comes after " :" at the end of the record, so it may contain spaces without mixing
    ''' with the numeric fields. CELF differs only by its tag.
    ''' </summary>
    Public Sub AddCellule(ByVal Largeur As Single, ByVal Bordure As Integer, ByVal Position As PositionTexteInCell, ByVal Chaine As String)
        MyNote.AddLigneInRapport("CELL " & Largeur.ToString & " " & Bordure.ToString & " " & Position & " :" & Chaine)
    End Sub
    Public Sub AddCelluleFond(ByVal Largeur As Single, ByVal Bordure As Integer, ByVal Position As PositionTexteInCell, ByVal Chaine As String)
        MyNote.AddLigneInRapport("CELF " & Largeur.ToString & " " & Bordure.ToString & " " & Position & " :" & Chaine)
    End Sub
    Public Sub FinTableau()
        MyNote.AddLigneInRapport("\ETA")
    End Sub
    Public Sub EditionFluage(ByVal MyCompositeSection As cls_CompositeSection)


        Dim tabStr As Dictionary(Of String, String)
        ' The labels come from the #NDCCREEP block, loaded into tabStr by CreationBloc. Every key
        ' used below must exist, because the Dictionary indexer throws KeyNotFoundException for a
        ' missing key.
        Dim MyFileStr As New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCCREEP")


        tabStr = New Dictionary(Of String, String)
        MyFileStr.CreationBloc(tabStr)

        '2.1-Coef fluage
        Call AddTitre(2, tabStr("CONCRETECREEP"))
        ' Ac and u are multiplied by 1000000 and 1000 to print in mm² and mm, so Ac = 0.12 prints
        ' 120000.0. RayonMoyen is printed unscaled with an mm label.
        AddLigneNDC(TABW2 & tabStr("SECTION") & " :" & "\T55A" & "\-c" & "\= = " & Format(MyCompositeSection.Ac * 1000000, "0.0") & " mm" & "\+2" & "\=")
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("PERIMETER") & " :" & "\T55u = " & Format(MyCompositeSection.u * 1000, "0.0") & " mm")
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("NOTIONALSIZE") & " :" & "\T55h\-0" & "\= = " & Format(MyCompositeSection.RayonMoyen, "0.0") & " mm")
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("AGELOADING") & " :" & "\T55t\-0" & "\= = " & MyCompositeSection.t0 & " " & tabStr("DAYS"))
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("BETAT") & " :")
        AddLigneNDC("\T55" & "\Sb\s(t\-0\=) = " & GetStringInUnit(MyCompositeSection.beta_t0, Enum_TypeOfVariable.None, False))
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("BETAFCM") & " :")
        AddLigneNDC("\T55" & "\Sb\s(f\-cm\=) = " & GetStringInUnit(MyCompositeSection.beta_fcm, Enum_TypeOfVariable.None, False))
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("RH") & " :" & "\T55RH = " & MyCompositeSection.RH & " %")
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("PHIRH") & " :")
        AddLigneNDC("\T55" & "\Sf\s\-RH\= = " & GetStringInUnit(MyCompositeSection.phiRH, Enum_TypeOfVariable.None, False))
        Call SauteLigne()
        ' The alpha lines are printed only when fcm / 1000 exceeds 35. For example, fcm 43000
        ' gives 43 and prints them, while 33000 does not.
        If MyCompositeSection.fcm / 1000 > 35 Then
            AddLigneNDC(TABW2 & tabStr("ALPHA") & " :")
            AddLigneNDC("\T55" & "\Sa\s\-1\=\T55= " & GetStringInUnit(MyCompositeSection.alpha1, Enum_TypeOfVariable.None, False))
            AddLigneNDC("\T55" & "\Sa\s\-2\=\T55= " & GetStringInUnit(MyCompositeSection.alpha2, Enum_TypeOfVariable.None, False))
            Call SauteLigne()
        End If
        AddLigneNDC(TABW2 & tabStr("NOTIONALCREEP") & " :" & "\T55\Sf\s\-0\= = \Sf\s\-RH\=.\Sb\s(t\-0\=).\Sb\s(f\-cm\=) = " & GetStringInUnit(MyCompositeSection.phi0, Enum_TypeOfVariable.None, False))
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("BETAC") & " :")
        ' beta_c(t0) is printed as the literal 1.0, so the final coefficient line shows phi0 again
        ' as phi0 times 1.0.
        AddLigneNDC("\T55" & "\Sb\s\-c\=(t\-0\=) = " & Format(1, "0.0"))
        Call SauteLigne()
        AddLigneNDC(TABW2 & tabStr("CREEPCOEF") & " :" & "\T55\Sf\s\-t\= = \Sf\s\-0\=.\Sb\s\-c\=(t\-0\=) = " & GetStringInUnit(MyCompositeSection.phi0, Enum_TypeOfVariable.None, False))
    End Sub
    
End Module
