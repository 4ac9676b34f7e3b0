Imports System.Text.RegularExpressions

''' <summary>
''' Note de calcul d'une poutre acier (CreateCalculationSheet puis MyNote.EcrireNote, comme
''' Projet > Note de calcul et le mode /BATCH) : pages numérotées, titres numérotés et rapport
''' MEd / Mc,Rd calculé à la main, au niveau Détaillé puis au niveau Synthèse.
''' </summary>
Public Class CalculationSheetTests

    Private Function Sheet(ByVal Niveau As Enum_NiveauDetailNDC, ByRef nbPages As Integer) As List(Of String)
        Dim s As cls_Section = SteelCalculationTests.IPE300()
        Dim m As cls_Member = SteelCalculationTests.Beam(10.0, True)
        m.Company = "Co" : m.UserName = "Me" : m.JobTitle = "Job" : m.Reference = "R1"
        tabMembers.Add(m) : indMemberEnCours = tabMembers.Count - 1
        s.VerifiedState = Enum_VerifiedState.Satisfied
        m.SelectedProfiles.Add(s) : m.indNDCProfile = 0
        Dim OldNiveau As Enum_NiveauDetailNDC = InformationMEMBER.NiveauNDC
        InformationMEMBER.NiveauNDC = Niveau
        MyNote = New cls_CalculationSheet("Arial", 1.5F, 3, 3)
        indDimensionUnit = 2
        CreateCalculationSheet(m, True)
        ' la note s'écrit en cm, puis rend à l'utilisateur son unité de dimension (mm)
        Assert.Equal(2, CInt(indDimensionUnit))
        InformationMEMBER.NiveauNDC = OldNiveau
        tabMembers.Remove(m) : indMemberEnCours = tabMembers.Count - 1
        Dim Lines As New List(Of String)
        MyNote.EcrireNote(Lines)
        nbPages = MyNote.NombrePages
        MyNote.Dispose()
        Return Lines
    End Function

    Private Sub AssertSheet(ByVal Lines As List(Of String), ByVal nbPages As Integer, ByVal FirstTitle As String)
        ' ΓM,max = MEd / Mc,Rd : MEd = (1.35 (G + poids propre) + 1.5 Q) L² / 8, Mc,Rd = Wpl fy / gM0
        Dim gpp As Double = 53.81E-4 * 7850 * 9.81 / 1000
        Dim MEd As Double = (1.35 * (5.0 + gpp) + 1.5 * 10.0) * 6.0 ^ 2 / 8
        Dim Ratio As Double = MEd / (628.4E-6 * 235000)
        Assert.InRange(SteelCalculationTests.SheetValue(Lines, "ΓM,max"), Ratio - 0.001, Ratio + 0.001)
        ' un pied de page "k / n" par page, dans l'ordre
        Dim Footers As List(Of String) = Lines.FindAll(Function(x) Regex.IsMatch(x, "\s\d+ / " & nbPages & "$"))
        Assert.True(nbPages > 1)
        Assert.Equal(nbPages, Footers.Count)
        For k As Integer = 1 To nbPages
            Assert.EndsWith(" " & k & " / " & nbPages, Footers(k - 1))
        Next
        Assert.Contains("Co - Me", Lines)
        Assert.Contains(FirstTitle, Lines)
    End Sub

    <Fact>
    Public Sub DetailedSheet_HoldsNumberedPagesTitlesAndTheBendingRatio()
        Dim nbPages As Integer
        Dim Lines As List(Of String) = Sheet(Enum_NiveauDetailNDC.Detaillee, nbPages)
        AssertSheet(Lines, nbPages, "1 - Parameters")
        Assert.Contains("3.1.2 - Cross sections", Lines)
    End Sub

    <Fact>
    Public Sub SynthesisSheet_HoldsTheBendingRatioUnderItsOwnTitles()
        Dim nbPages As Integer
        Dim Lines As List(Of String) = Sheet(Enum_NiveauDetailNDC.Synthese, nbPages)
        AssertSheet(Lines, nbPages, "1 - Ultimate")
        Assert.Contains("1.1.1 - Cross sections", Lines)
        Assert.DoesNotContain("1 - Parameters", Lines)
    End Sub

End Class
