Imports System.Drawing.Printing
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
Partial Module Mod_CalculationSheet

#Region "Variables Globales"

#End Region

#Region "Constante du module"

#End Region

#Region "Chaines de caracteres associées au type d'analyse mécanique réalisé"


#End Region

#Region "Enumeration"
    Private Enum enu_Mots
        Figure
        Tableau
        Suite
        Parameters
        TableOfContents
    End Enum
    ' Indice du cas de charge de l'action (G = cas 0, charges permanentes), passé à coefELS
    Private Enum Enum_TypeOfAction
        G = 0
    End Enum
#End Region

#Region "Variables Globales"

#End Region

#Region "Classes"

    ''' <summary>
    ''' Border values are bit flags meant to be combined with Or, e.g. Gauche Or Bas = 9, and Tous =
    ''' 1+2+4+8 = 15 means all four sides.
    ''' </summary>
    Class Bordures

        Public Const Aucun As Integer = 0
        Public Const Gauche As Integer = 1
        Public Const Haut As Integer = 2
        Public Const Droite As Integer = 4
        Public Const Bas As Integer = 8
        Public Const Tous As Integer = 15

    End Class

    ''' <summary>
    ''' CStr turns the value into its underlying number (Centre 0, Gauche 1, Droite 2) when a cell
    ''' is written, so reordering these members changes the codes sent for existing calls.
    ''' </summary>
    Enum PositionTexteInCell
        Centre
        Gauche
        Droite
    End Enum

#End Region

#Region "Fonctions liées à la création du rapport"

    '--------------------------------------------------------------------------------

#Region "Fonctions d'ajouts d'éléments dans le rapport"

    Public Sub AddImageNdC(ByVal MotCle As String, ByVal pLargeur As Double, ByVal MynbLignes As Double, ByVal lCadre As Boolean, ByVal Legende As String, Optional ByVal Argument As String = "")
        Dim myString As String
        Dim PositionType As String

        ' Breaks the page first if the image would not fit, e.g. 45 lines used plus a 10-line
        ' image gives 55 > 52, so the image starts a new page and the count then becomes 10.
        If nbLignes + MynbLignes > MAXLIGNEPPAG Then Call SautePage()
        PositionType = " 0 " + CStr(pLargeur) + " " + CStr(MynbLignes) + " "
        If lCadre = True Then
            myString = "CADRE"
        Else
            myString = "NOCADRE"
        End If
        myString = myString + " "
        MyNote.AddLigneInRapport("\IMG " + MotCle + PositionType + myString + Argument)
        ' 0 : position en bas/ 0 position à droite /1 position en haut/ 1 position à gauche
        nbLignes = nbLignes + MynbLignes
        nbFigures = nbFigures + 1
        ' The legend number comes from the counter just incremented, so the image line must be
        ' written before its legend.
        MyNote.AddLigneInRapport("\L50 " + Mots(enu_Mots.Figure) + " " + nbFigures.ToString + " : " + Legende)

    End Sub

    Public Sub AddTraitJuridique(ByVal TexteJuridique As String, Optional ByVal TAB As String = "00")
        ' No page counting is done here; the TAB code is simply glued between the keyword and the
        ' text.
        MyNote.AddLigneInRapport("\TEX" + TAB + TexteJuridique)

    End Sub

    Public Sub AddTitreDoc(ByVal Niveau As Integer, ByVal Titre As String)
        MyNote.SauteLigne()
        MyNote.AddLigneInRapport("\TI" + Niveau.ToString + Titre)
        ' A level 1 heading adds 2.5 lines and a level 2 heading adds 0. A higher level would
        ' subtract, and no page-break test is made.
        nbLignes = nbLignes + 2.5 * (2 - Niveau)
        ' A title added while the document still has a single page marks that page as the cover
        ' page.
        If MyNote.NombrePages = 1 Then MyNote.lPageGarde = True
    End Sub

    Public Sub SautePage()

        MyNote.SautePage()
        nbLignes = 0

    End Sub

    Public Sub SauteLigne()

        MyNote.SauteLigne()
        nbLignes = nbLignes + 1

    End Sub

    Public Sub AddTitre(ByVal Niveau As Integer, ByVal Titre As String)
        Dim i As Integer
        Dim Numerotation As String

        Numerotation = String.Empty
        MyNote.SauteLigne()
        ' A heading costs 1.6 + 1/Niveau lines: 2.6 for level 1, 2.1 for level 2 and about 1.93
        ' for level 3. The page break is tested after adding this cost, so the heading always
        ' starts the new page rather than ending the old one.
        nbLignes = nbLignes + 1.6 + CSng(1 / (Niveau))
        If nbLignes > MAXLIGNEPPAG Then Call SautePage()
        ' IndTitre holds one counter per level at index Niveau-1. The loop then zeroes the deeper
        ' counters: level 1 clears indexes 1 and 2, level 2 clears index 2, and level 3 clears
        ' none. A new chapter therefore restarts its sub-numbering.
        MyNote.IndTitre(Niveau - 1) = MyNote.IndTitre(Niveau - 1) + 1
        For i = Niveau To 2
            MyNote.IndTitre(i) = 0
        Next i
        Numerotation = MyNote.GetNumerotationTitre(Niveau) + " - "
        MyNote.AddLigneInRapport("\W0" + Niveau.ToString + Numerotation + Titre)

    End Sub

    Public Sub AddLigneNDC(ByVal Ligne As String)

        ' Counting before the test means the line that crosses 52 is the one moved to the next
        ' page.
        nbLignes = nbLignes + 1
        If nbLignes > MAXLIGNEPPAG Then Call SautePage()
        MyNote.AddLigneInRapport(Ligne)

    End Sub

    Private Sub VerificationExportPDF()
        Dim PrinterToPDFInstalled As Boolean = False
        Dim NomPrinteur As PrinterSettings.StringCollection

        ' Scans every installed printer and shows the export button only if one matches
        ' PrintPDFName.
        NomPrinteur = System.Drawing.Printing.PrinterSettings.InstalledPrinters
        PrinterToPDFInstalled = False
        For i As Integer = 0 To NomPrinteur.Count - 1
            If NomPrinteur(i) = PrintPDFName Then PrinterToPDFInstalled = True
        Next
        frm_CalculationSheet.Btn_ToPDF.Visible = PrinterToPDFInstalled
    End Sub

#End Region

#Region "Calculs annexes"

    ' Retourne les sollicitations dues à la combinaison d'actions à l'ELS pour la vérification des vibrations

    Private Function LoadsCombinationForVibrationsCheck(ByVal MyMember As cls_Member, ByVal indLiveLoadCase As Integer) As cls_LoadCase
        Dim psy2 As Double

        ' Starts from a copy of load case 0, which this combination treats as the permanent loads.
        ' If indLiveLoadCase is 0 or less, that copy is returned alone with no live-load part.
        LoadsCombinationForVibrationsCheck = New cls_LoadCase(MyMember.LoadCases(0))
        ' Converts the percentage to a factor, e.g. 30 gives 0.3. An end moment of 100 plus a
        ' live-load moment of 40 then combines to 100 + 0.3 × 40 = 112.
        psy2 = MyMember.ECFactors.LiveLoadsPercent / 100
        If indLiveLoadCase > 0 Then
            With LoadsCombinationForVibrationsCheck
                .AxialForce += psy2 * MyMember.LoadCases(indLiveLoadCase).AxialForce
                .EndMoments(0) += psy2 * MyMember.LoadCases(indLiveLoadCase).EndMoments(0)
                .EndMoments(1) += psy2 * MyMember.LoadCases(indLiveLoadCase).EndMoments(1)
                .SurfaceLoad += psy2 * MyMember.LoadCases(indLiveLoadCase).SurfaceLoad
                ' Point and distributed loads are not merged with existing ones. Each live-load
                ' entry is appended as a new copy, and then only that appended copy is scaled by
                ' psy2, so the member's own live-load case keeps its full values.
                For i As Integer = 0 To MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads.Count - 1
                    .ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads(i)))
                    .ConcentratedLoads(.ConcentratedLoads.Count - 1).F = psy2 * .ConcentratedLoads(.ConcentratedLoads.Count - 1).F
                Next
                For i As Integer = 0 To MyMember.LoadCases(indLiveLoadCase).DistributedLoads.Count - 1
                    .DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(indLiveLoadCase).DistributedLoads(i)))
                    .DistributedLoads(.DistributedLoads.Count - 1).q1 = psy2 * .DistributedLoads(.DistributedLoads.Count - 1).q1
                    .DistributedLoads(.DistributedLoads.Count - 1).q2 = psy2 * .DistributedLoads(.DistributedLoads.Count - 1).q2
                Next
                ' The same combination is repeated for the _zz set of moments, surface load and
                ' point and distributed loads.
                .EndMoments_zz(0) += psy2 * MyMember.LoadCases(indLiveLoadCase).EndMoments_zz(0)
                .EndMoments_zz(1) += psy2 * MyMember.LoadCases(indLiveLoadCase).EndMoments_zz(1)
                .SurfaceLoad_zz += psy2 * MyMember.LoadCases(indLiveLoadCase).SurfaceLoad_zz
                For i As Integer = 0 To MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads_zz.Count - 1
                    .ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyMember.LoadCases(indLiveLoadCase).ConcentratedLoads_zz(i)))
                    .ConcentratedLoads_zz(.ConcentratedLoads_zz.Count - 1).F = psy2 * .ConcentratedLoads_zz(.ConcentratedLoads_zz.Count - 1).F
                Next
                For i As Integer = 0 To MyMember.LoadCases(indLiveLoadCase).DistributedLoads_zz.Count - 1
                    .DistributedLoads_zz.Add(New cls_DistributedLoads(MyMember.LoadCases(indLiveLoadCase).DistributedLoads_zz(i)))
                    .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q1 = psy2 * .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q1
                    .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q2 = psy2 * .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q2
                Next
            End With
        End If

    End Function

#End Region

    '----Initialise la création d'un tableau
    Public Sub InitialiseLigne(ByVal NombreCellules As Integer, ByVal hLigne As Single)

        ' Opens a table row with its cell count and height. The row costs max(h - 0.2, 1.2) lines,
        ' e.g. 1.0 gives 1.2 and 2.0 gives 1.8. No page-break test is made here.
        MyNote.AddLigneInRapport("LTAB " + NombreCellules.ToString + " " + hLigne.ToString)
        nbLignes = nbLignes + Math.Max(hLigne - 0.2, 1.2)

    End Sub

    Public Sub AddCellule(ByVal Largeur As Single, ByVal Bordure As Integer, ByVal Position As PositionTexteInCell, ByVal Chaine As String)

        ' The colon marks where the free text starts, so the width, border and position fields
        ' must come before it.
        MyNote.AddLigneInRapport("CELL " + Largeur.ToString + " " + Bordure.ToString + " " + CStr(Position) + " :" + Chaine)

    End Sub

    Public Sub AddCelluleFond(ByVal Largeur As Single, ByVal Bordure As Integer, ByVal Position As PositionTexteInCell, ByVal Chaine As String)

        ' Same layout as AddCellule, differing only by the CELF keyword.
        MyNote.AddLigneInRapport("CELF " + Largeur.ToString + " " + Bordure.ToString + " " + CStr(Position) + " :" + Chaine)

    End Sub

    Public Sub FinTableau()

        ' Closes the table whose rows were opened with InitialiseLigne and filled with the cell
        ' helpers.
        MyNote.AddLigneInRapport("\ETA")

    End Sub


    Private Sub EditionTextJuridique(ByVal MyMember As cls_Member)

        ' The notices always begin on a fresh page.
        SautePage()
        Dim AllLines As Dictionary(Of String, String)
        Dim MyFileLines As cls_LinesOfFile
        AllLines = New Dictionary(Of String, String)
        ' Every key read below must exist in this block of the language file, or the Dictionary
        ' indexer throws KeyNotFoundException.
        MyFileLines = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCCALCULATIONSHEET")
        MyFileLines.CreationBloc(AllLines)
        AddTraitJuridique(AllLines("WARNING"), "00")
        ' The version flag chooses between a set of four notices and a set of three; WARNING is
        ' printed in both cases.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
            AddTraitJuridique(AllLines("FIRSTAM"), "00")
            AddTraitJuridique(AllLines("SECONDAM"), "00")
            AddTraitJuridique(AllLines("THIRDAM"), "00")
            AddTraitJuridique(AllLines("TEXT"), "00")
        Else
            AddTraitJuridique(AllLines("FIRSTCTICM"), "00")
            AddTraitJuridique(AllLines("SECONDCTICM"), "00")
            AddTraitJuridique(AllLines("THIRDCTICM"), "00")
        End If
        AllLines.Clear()

    End Sub

    Public Sub EditionFluage(ByVal MyCompositeSection As cls_CompositeSection)
        Dim MyList As System.Collections.Generic.Dictionary(Of String, String)
        Dim MyLOF As cls_LinesOfFile


        MyLOF = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCCREEP")
        MyList = New System.Collections.Generic.Dictionary(Of String, String)
        MyLOF.CreationBloc(MyList)


        AddTitre(2, MyList("CONCRETECREEP"))
        ' Multiplying by 1e6 and writing mm with a superscript 2 means Ac() is taken to be in m²,
        ' e.g. 0.0125 prints as 12500.0 mm².
        AddLigneNDC(TABW2 + MyList("SECTION") + " :" + "\T55A" + "\-c" + "\" + "= = " + Format(MyCompositeSection.Ac() * 1000000.0#, "0.0") + " mm" + "\+2" + "\" + "=")
        SauteLigne()

        ' For this element type the perimeter line is left out and h0 is shown as equal to hmax.
        ' Both branches print RayonMoyen() as the value.
        If MyCompositeSection.ElementType = Enum_ElementTypes.CHS_I Then
            AddLigneNDC(TABW2 + MyList("NOTIONALSIZE") + " :" + "\T55" + "h" + "\-0" + "\" + "= = " + "h" + "\-max" + "\" + "= = " + Format(MyCompositeSection.RayonMoyen(), "0.0") + " mm")
            SauteLigne()
        Else
            ' u is multiplied by 1000 to print in mm, so it is taken to be in metres.
            AddLigneNDC(TABW2 + MyList("PERIMETER") + " :" + "\T55" + "u" + " = " + Format(MyCompositeSection.u * 1000.0#, "0.0") + " mm")
            SauteLigne()
            AddLigneNDC(TABW2 + MyList("NOTIONALSIZE") + " :" + "\T55" + "h" + "\-0" + "\" + "= = " + Format(MyCompositeSection.RayonMoyen(), "0.0") + " mm")
            SauteLigne()
        End If
        AddLigneNDC(TABW2 + MyList("AGELOADING") + " :" + "\T55" + "t" + "\-0" + "\" + "= = " + CStr(MyCompositeSection.t0) + " " + MyList("DAYS"))
        SauteLigne()

        AddLigneNDC(TABW2 + MyList("BETAT") + " :")
        AddLigneNDC("\T55" + "\Sb\s(t\-0\=)" + " = " + GetStringInUnit(MyCompositeSection.beta_t0(), Enum_TypeOfVariable.None, False))
        SauteLigne()

        AddLigneNDC(TABW2 + MyList("BETAFCM") + " :")
        AddLigneNDC("\T55" + "\Sb\s(f\-cm\=)" + " = " + GetStringInUnit(MyCompositeSection.beta_fcm(), Enum_TypeOfVariable.None, False))
        SauteLigne()

        AddLigneNDC(TABW2 + MyList("RH") + " :" + "\T55" + "RH" + " = " + CStr(MyCompositeSection.RH) + " %")
        SauteLigne()

        AddLigneNDC(TABW2 + MyList("PHIRH") + " :")
        AddLigneNDC("\T55" + "\Sf\s\-RH\" + "= = " + GetStringInUnit(MyCompositeSection.phiRH(), Enum_TypeOfVariable.None, False))
        SauteLigne()

        ' The alpha1 and alpha2 factors are printed only when fcm()/1000 exceeds 35; e.g. a stored
        ' value of 38000 gives 38, so they appear.
        If MyCompositeSection.fcm() / 1000 > 35 Then
            AddLigneNDC(TABW2 + MyList("ALPHA") + " :")
            AddLigneNDC("\T55" + "\Sa\s\-1" + "\=\T55" + "= " + GetStringInUnit(MyCompositeSection.alpha1(), Enum_TypeOfVariable.None, False))
            AddLigneNDC("\T55" + "\Sa\s\-2" + "\=\T55" + "= " + GetStringInUnit(MyCompositeSection.alpha2(), Enum_TypeOfVariable.None, False))
            SauteLigne()
        End If

        AddLigneNDC(TABW2 + MyList("NOTIONALCREEP") + " :" + "\T55" + "\Sf\s\-0\" + "= = " + "\Sf\s\-RH\=" + "." + "\Sb\s(t\-0\=)" + "." + "\Sb\s(f\-cm\=)" + " = " + GetStringInUnit(MyCompositeSection.phi0(), Enum_TypeOfVariable.None, False))
        SauteLigne()

        AddLigneNDC(TABW2 + MyList("BETAC") + " :")
        ' beta_c(t0) is printed as the fixed value 1.0 rather than computed.
        AddLigneNDC("\T55" + "\Sb\s\-c\=(t\-0\=)" + " = " + Format(1, "0.0"))
        SauteLigne()

        ' Because beta_c(t0) is taken as 1, the final creep coefficient printed is phi0() itself,
        ' i.e. phi_t = phi0 × 1.
        AddLigneNDC(TABW2 + MyList("CREEPCOEF") + " :" + "\T55" + "\Sf\s\-t\" + "= = " + "\Sf\s\-0\=" + "." + "\Sb\s\-c\=(t\-0\=)" + " = " + GetStringInUnit(MyCompositeSection.phi0(), Enum_TypeOfVariable.None, False))

    End Sub

#End Region

End Module
