' Tests of member files and language blocks, working on the program's global member list
' tabMembers and its current index indMemberEnCours. Each test first calls TestEnvironment.Prepare
' and writes its files with TempFile into one folder per test process. The save and open tests
' build a cls_Member by hand, write it to its FileName with SaveMemberEnCoursInFile, and read it
' into a fresh cls_Member with OpenMemberFile. They then compare the two field by field. The
' refusal test edits a saved file so that opening it must fail and leave the new member empty.
Imports System.Reflection

''' <summary>
''' Fichiers : bloc de langue lu par cls_LinesOfFile, nouvelle barre (frm_MAIN.NewSection),
''' enregistrement puis ouverture d'un fichier .a3c, fichiers refusés et fermeture d'une barre.
''' </summary>
Public Class MemberFileTests

    Private Function TempFile(ByVal Name As String) As String
        ' The folder name carries the current process id, so test runs in separate processes never
        ' write to the same files.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "A3C.MemberFileTests." & Process.GetCurrentProcess().Id)
        ' CreateDirectory does nothing when the folder already exists, so TempFile can be called
        ' any number of times; the files are not deleted here.
        Directory.CreateDirectory(Dir)
        Return Path.Combine(Dir, Name)
    End Function

    ''' <summary>
    ''' Fenêtre principale du programme (instance par défaut, comme Frm_FirstWindow l'appelle), chargée.
    ''' </summary>
    Private Function MainWindow() As frm_MAIN
        ' This is the project's default instance, so every test that calls MainWindow shares one
        ' window and its tab pages; Show runs only the first time, which loads the form.
        Dim f As frm_MAIN = Global.A3C.My.MyProject.Forms.frm_MAIN
        If Not f.Visible Then f.Show()
        Return f
    End Function

    <Fact>
    Public Sub LanguageBlock_IsReadIntoReusedDictionary()
        TestEnvironment.Prepare()
        Dim FileName As String = TempFile("Member_XX.LNG")
        ' The text has a four-line header and three blocks; the middle block holds a value
        ' containing "=", a key and value padded with spaces, and a line with no "=" at all.
        File.WriteAllText(FileName, String.Join(vbCrLf, New String() { _
            "+----------------------", "| Language file", "+----------------------", "", _
            "#FRMFIRST", "ONLY                     = first block", "", _
            "#FRMMEMBERDATA", "TITLE                    = Member data", "MSG = a = b", _
            "   SPACED   =   value with spaces   ", "no key here", "", _
            "#FRMNEXT", "OTHER                    = next block"}))
        ' One dictionary is filled by two blocks in turn, so the checks below also test what a
        ' second CreationBloc does to keys left by the first.
        Dim Dict As New Dictionary(Of String, String)

        Dim First As New cls_LinesOfFile(FileName, "#FRMFIRST")
        First.CreationBloc(Dict)
        Dim Bloc As New cls_LinesOfFile(FileName, "#FRMMEMBERDATA")
        Bloc.CreationBloc(Dict)

        ' Three keys: TITLE, MSG and SPACED. "no key here" has no "=" and is skipped. ONLY from
        ' the earlier block is gone, and OTHER is never read because reading stops at the next "#"
        ' header.
        Assert.Equal(3, Dict.Count)
        Assert.False(Dict.ContainsKey("ONLY"))
        Assert.False(Dict.ContainsKey("OTHER"))
        Assert.Equal("Member data", Dict("TITLE"))
        ' Only the first "=" splits key from value, so "MSG = a = b" gives "a = b".
        Assert.Equal("a = b", Dict("MSG"))
        ' Both the key and the value are trimmed: "   SPACED   =   value with spaces   " gives key
        ' SPACED and "value with spaces".
        Assert.Equal("value with spaces", Dict("SPACED"))
        ' Without a block name the whole file is read, one entry per written line with blank lines
        ' included: 4 + 3 + 6 + 2 = 15.
        Assert.Equal(15, New cls_LinesOfFile(FileName).Lines.Count)
    End Sub

    <Fact>
    Public Sub NewSection_SteelAndComposite_GetTheirDefaults()
        TestEnvironment.Prepare()
        Dim f As frm_MAIN = MainWindow()
        ' Earlier tests may have left members in the shared list, so the counts below are taken
        ' relative to this starting value.
        Dim nStart As Integer = tabMembers.Count

        f.NewSection(enu_TypeSection.Acier_I)
        Dim Steel As cls_Member = tabMembers(tabMembers.Count - 1)
        ' The counter is read after the first NewSection. The steel title uses n and the composite
        ' title uses n + 1, so each NewSection raises nbNewFiles and then names the member with
        ' the new value, for example Member4* and then Member5*.
        Dim n As Integer = nbNewFiles
        f.NewSection(enu_TypeSection.Mixte_Total_I)
        Dim Composite As cls_Member = tabMembers(tabMembers.Count - 1)

        Assert.Equal(nStart + 2, tabMembers.Count)
        ' The newest member becomes the current one, and its tab is the selected one.
        Assert.Equal(tabMembers.Count - 1, indMemberEnCours)
        For Each m As cls_Member In New cls_Member() {Steel, Composite}
            Assert.Equal(6.0, m.Length)
            Assert.Equal(6.0, m.BucklingLength)
            Assert.Equal(Enum_TypeOfSupport.SimplySupported, m.TypeOfSupport)
            Assert.True(m.IsNewFile)
            Assert.Equal("G", m.LoadCases(0).Notation)
            Assert.Equal(1, m.LoadCases.Count)
        Next
        Assert.Equal("Member" & n & "*", Steel.Title)
        Assert.Equal("Member" & n + 1 & "*", Composite.Title)
        Assert.Equal(Composite.Title, f.TabPage_Member.SelectedTab.Text)
        Assert.Equal(Enum_ElementTypes.Steel, Steel.ElementType)
        Assert.Equal(Enum_BendingAxis.yy, Steel.BendingAxis)
        ' The default fire duration depends on the member type: R15 for steel, R30 for composite.
        Assert.Equal(Enum_FireResistance.R15, Steel.Fire.ind_Resistance)
        ' A new 6 m steel member has two restraint sections, the second at x = 6, its length.
        Assert.Equal(2, Steel.LateralRestraints.xSections.Count)
        Assert.Equal(6.0, Steel.LateralRestraints.xSections(1).x)
        Assert.Equal(Enum_ElementTypes.FullyEncased, Composite.ElementType)
        Assert.Equal(Enum_ElementTypes.FullyEncased, Composite.CompositeSection.ElementType)
        Assert.Equal(Enum_BendingAxis.BiAxial, Composite.BendingAxis)
        Assert.Equal(Enum_FireResistance.R30, Composite.Fire.ind_Resistance)
        Assert.Equal(Enum_PlasticMoment.Exact, Composite.ECFactors.PlasticMoment)
        Assert.Equal(Enum_Orientation.Vertical, Composite.Orientation)
    End Sub

    <Fact>
    Public Sub CloseMemberFile_UnmodifiedMember_IsRemoved()
        TestEnvironment.Prepare()
        Dim f As frm_MAIN = MainWindow()
        f.NewSection(enu_TypeSection.Acier_I)
        Dim m As cls_Member = tabMembers(tabMembers.Count - 1)
        Dim nMembers As Integer = tabMembers.Count
        Dim nTabs As Integer = f.TabPage_Member.TabPages.Count

        ' CloseMemberFile is private, so it is invoked by reflection with the index of the last
        ' member and Nothing as its second argument.
        GetType(frm_MAIN).GetMethod("CloseMemberFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {tabMembers.Count - 1, Nothing})

        ' Both the member and its tab page are removed, so each count falls by one.
        Assert.Equal(nMembers - 1, tabMembers.Count)
        Assert.Equal(nTabs - 1, f.TabPage_Member.TabPages.Count)
        Assert.DoesNotContain(m, tabMembers)
    End Sub

    <Fact>
    Public Sub SteelMember_SavedThenOpened_HasTheSameData()
        TestEnvironment.Prepare()
        Dim m As New cls_Member("Beam*")
        m.Length = 8 : m.BucklingLength = 8 : m.LeftWidth = 2 : m.RightWidth = 3
        m.BendingAxis = Enum_BendingAxis.BiAxial
        m.LateralRestraints = New cls_LateralRestraints(8.0)
        ' On this 8 m member, AddRestraints gives the three sections checked after reopening, the
        ' middle one at 4 m (mid-span).
        m.LateralRestraints.AddRestraints()
        m.LateralRestraints.xSections(1).RestrainedFlanges = enu_RestrainedFlanges.Superior

        Dim G As New cls_LoadCase("G", "Dead load")
        G.SurfaceLoad = 1.5
        ' The arguments are force then position (F = 12 at x = 2); for distributed loads they are
        ' x1, q1, x2, q2, as the asserts below read them back.
        G.ConcentratedLoads.Add(New cls_ConcentratedLoads(12, 2))
        G.DistributedLoads.Add(New cls_DistributedLoads(1, 3, 5, 4))
        Dim Q As New cls_LoadCase("Q", "Live load")
        Q.Psi0 = 0.7 : Q.Psi1 = 0.5 : Q.Psi2 = 0.3
        Q.AxialForce = 50 : Q.EndMoments(1) = 10 : Q.SurfaceLoad_zz = 0.4
        Q.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(6, 3, enu_LoadApplicationPoint.CentreG))
        Q.DistributedLoads_zz.Add(New cls_DistributedLoads(0, 1, 8, 2))
        m.LoadCases.Add(G) : m.LoadCases.Add(Q)

        m.CombinaisonsELU.Add(New cls_Combinaison("ULS01", "", Enum_TypeOfG.GSup, 1, New Double() {1, 1}, True, Enum_FirePsi.None))
        ' The sixth argument comes back as IsAutoGenerated, so False here must survive the round
        ' trip.
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS02", "", Enum_TypeOfG.Ginf, 1, New Double() {1, 0}, False, Enum_FirePsi.None))
        m.CombinaisonsELS.Add(New cls_Combinaison("SLS01", "", Enum_TypeOfG.G, 1, New Double() {1, 1}, True, Enum_FirePsi.None))
        ' IsChecked is changed after construction so that the file must store it separately from
        ' the constructor's values.
        m.CombinaisonsELS(0).IsChecked = False
        m.CombinaisonsELF.Add(New cls_Combinaison("FIRE01", "", Enum_TypeOfG.G, 1, New Double() {1, 1}, True, Enum_FirePsi.Psi21))

        With m.Fire
            .lCalculation = True
            .ind_Resistance = Enum_FireResistance.R60
            .Protection = Enum_FireProtection.Hollow
            .FireExposure = Enum_FireExposure.FourSides
            .ElementPosition = Enum_ElementPosition.Other
            .BucklingLengthCoef = 0.5
            .lIntermediateRestraints = True
            .lGalvanizedSteelProfile = True
            ' A copy of the first hollow protection material, so that SameFire below has a
            ' material to compare.
            .GenericMaterial = New cls_GenericMaterial(ProtectionMaterials(Enum_FireProtection.Hollow)(0))
        End With

        Dim s As New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)
        Dim lOK As Boolean
        s.Gamme = "IPE" : s.Etiquette = "IPE 300"
        ' TransfertFromNewBase fills the section from the catalogue entry IPE 300; lOK must be
        ' True, otherwise Ht and the steel grade compared later would be empty.
        s.TransfertFromNewBase(s.Gamme, s.Etiquette, lOK)
        Assert.True(lOK)
        s.VerifiedState = Enum_VerifiedState.Satisfied
        m.SelectedProfiles.Add(s)
        m.indNDCProfile = 0

        m.FileName = TempFile("Beam.a3c")
        m.SaveMemberEnCoursInFile()
        Dim r As New cls_Member()
        ' err starts at OtherErrors, so reading NoError afterwards proves that OpenMemberFile set
        ' it.
        Dim err As enu_ErrorCode = enu_ErrorCode.OtherErrors
        r.OpenMemberFile(m.FileName, False, False, err)

        Assert.Equal(enu_ErrorCode.NoError, err)
        ' This checks the saved member m, not the reopened one: saving turned the title "Beam*"
        ' into "Beam".
        Assert.Equal("Beam", m.Title)
        Assert.Equal(8.0, r.Length) : Assert.Equal(8.0, r.BucklingLength)
        Assert.Equal(3.0, r.RightWidth)
        Assert.Equal(Enum_BendingAxis.BiAxial, r.BendingAxis)
        Assert.Equal(3, r.LateralRestraints.xSections.Count)
        Assert.Equal(4.0, r.LateralRestraints.xSections(1).x)
        Assert.Equal(enu_RestrainedFlanges.Superior, r.LateralRestraints.xSections(1).RestrainedFlanges)
        Assert.Equal(2, r.LoadCases.Count)
        With r.LoadCases(0)
            Assert.Equal("Dead load", .Description)
            Assert.Equal(1.5, .SurfaceLoad)
            Assert.Equal(12.0, .ConcentratedLoads(0).F) : Assert.Equal(2.0, .ConcentratedLoads(0).x)
            Assert.Equal(1.0, .DistributedLoads(0).x1) : Assert.Equal(3.0, .DistributedLoads(0).q1)
            Assert.Equal(5.0, .DistributedLoads(0).x2) : Assert.Equal(4.0, .DistributedLoads(0).q2)
        End With
        With r.LoadCases(1)
            Assert.Equal("Q", .Notation)
            Assert.Equal(0.7, .Psi0) : Assert.Equal(0.5, .Psi1) : Assert.Equal(0.3, .Psi2)
            Assert.Equal(50.0, .AxialForce) : Assert.Equal(10.0, .EndMoments(1)) : Assert.Equal(0.4, .SurfaceLoad_zz)
            Assert.Equal(6.0, .ConcentratedLoads_zz(0).F) : Assert.Equal(3.0, .ConcentratedLoads_zz(0).x)
            Assert.Equal(enu_LoadApplicationPoint.CentreG, .ConcentratedLoads_zz(0).LoadApplicationPoint)
            Assert.Equal(8.0, .DistributedLoads_zz(0).x2) : Assert.Equal(2.0, .DistributedLoads_zz(0).q2)
        End With
        Assert.Equal(2, r.CombinaisonsELU.Count)
        Assert.Equal(Enum_TypeOfG.Ginf, r.CombinaisonsELU(1).TypeOfG)
        Assert.Equal(New Double() {1, 0}, r.CombinaisonsELU(1).Coefficients)
        Assert.False(r.CombinaisonsELU(1).IsAutoGenerated)
        Assert.False(r.CombinaisonsELS(0).IsChecked)
        Assert.Equal(Enum_FirePsi.Psi21, r.CombinaisonsELF(0).FirePsi)
        ' SameFire compares the whole steel fire setting, which covers the fields not checked one
        ' by one here.
        Assert.True(r.Fire.SameFire(Enum_ElementTypes.Steel, m.Fire))
        Assert.Equal(Enum_FireResistance.R60, r.Fire.ind_Resistance)
        Assert.Equal(1, r.SelectedProfiles.Count)
        Assert.Equal("IPE 300", r.SelectedProfiles(0).Etiquette)
        ' Values come back through the text file, so they are compared to 6 decimal places.
        Assert.Equal(s.Ht, r.SelectedProfiles(0).Ht, 6)
        Assert.Equal(s.AcierNew.Nuance, r.SelectedProfiles(0).AcierNew.Nuance)
        Assert.Equal(Enum_VerifiedState.Satisfied, r.SelectedProfiles(0).VerifiedState)
        Assert.Equal(0, r.indNDCProfile)
    End Sub

    <Fact>
    Public Sub CompositeMember_SavedThenOpened_HasTheSameData()
        TestEnvironment.Prepare()
        Dim m As New cls_Member("Column")
        m.ElementType = Enum_ElementTypes.Circular_I
        ' The steel section inside is not set here; it is the default that the element type gives,
        ' which must come back as HE 260 A.
        m.CompositeSection = New cls_CompositeSection(m.ElementType)
        m.CompositeSection.DextPoteauCirculaire = 0.6
        m.CompositeSection.nbBarsCirculaire = 10
        m.CompositeSection.ConcreteClass = 0
        m.BendingAxis = Enum_BendingAxis.BiAxial
        m.Length = 4 : m.BucklingLength = 2.8 : m.LeftWidth = 1 : m.RightWidth = 1
        m.LateralRestraints = New cls_LateralRestraints(4.0)
        Dim G As New cls_LoadCase("G", "")
        G.AxialForce = 1500 : G.EndMoments(0) = 20 : G.EndMoments_zz(1) = 5
        G.DistributedLoads_zz.Add(New cls_DistributedLoads(0, 2, 4, 2))
        m.LoadCases.Add(G)
        m.CombinaisonsELU.Add(New cls_Combinaison("ULS01", "", Enum_TypeOfG.GSup, 1, New Double() {1}, True, Enum_FirePsi.None))
        m.Fire.lCalculation = True
        m.Fire.ind_Resistance = Enum_FireResistance.R90

        m.FileName = TempFile("Column.a3c")
        m.SaveMemberEnCoursInFile()
        Dim r As New cls_Member()
        Dim err As enu_ErrorCode = enu_ErrorCode.OtherErrors
        r.OpenMemberFile(m.FileName, False, False, err)

        Assert.Equal(enu_ErrorCode.NoError, err)
        Assert.Equal(Enum_ElementTypes.Circular_I, r.ElementType)
        Assert.Equal(4.0, r.Length) : Assert.Equal(2.8, r.BucklingLength)
        With r.CompositeSection
            Assert.Equal("HE 260 A", .Section.Etiquette)
            Assert.Equal(m.CompositeSection.Section.Ht, .Section.Ht, 6)
            Assert.Equal(0.6, .DextPoteauCirculaire)
            Assert.Equal(10, .nbBarsCirculaire)
            Assert.Equal(0, CInt(.ConcreteClass))
            ' csc and ind_dLongBars are not set in this test; whatever value the constructor gave
            ' must still be read back equal.
            Assert.Equal(m.CompositeSection.csc, .csc, 9)
            Assert.Equal(m.CompositeSection.ind_dLongBars, .ind_dLongBars)
        End With
        Assert.Equal(1500.0, r.LoadCases(0).AxialForce)
        Assert.Equal(20.0, r.LoadCases(0).EndMoments(0))
        Assert.Equal(5.0, r.LoadCases(0).EndMoments_zz(1))
        Assert.Equal(2.0, r.LoadCases(0).DistributedLoads_zz(0).q1)
        Assert.Equal(1, r.CombinaisonsELU.Count)
        Assert.True(r.Fire.lCalculation)
        Assert.Equal(Enum_FireResistance.R90, r.Fire.ind_Resistance)
    End Sub

    <Fact>
    Public Sub UnknownVersionOrNotAMemberFile_IsRefused()
        TestEnvironment.Prepare()
        Dim m As New cls_Member("Refused")
        m.Length = 5
        m.LoadCases.Add(New cls_LoadCase("G", ""))
        m.FileName = TempFile("Good.a3c")
        m.SaveMemberEnCoursInFile()
        Dim OldVersion As String = TempFile("OldVersion.a3c")
        Dim Lines As List(Of String) = File.ReadAllLines(m.FileName).ToList()
        ' Only the VERSION line changes, so this file is a valid member file apart from its
        ' version, 0.5.
        Lines(Lines.FindIndex(Function(t) t.StartsWith("VERSION"))) = "VERSION = 0.5"
        File.WriteAllLines(OldVersion, Lines)
        Dim NotMember As String = TempFile("Notes.a3c")
        ' This file has a LENGTH line but not the layout of a saved member, so a refusal must come
        ' before that value is read.
        File.WriteAllText(NotMember, "Shopping list" & vbCrLf & "LENGTH = 5" & vbCrLf)

        For Each FileName As String In New String() {OldVersion, NotMember}
            Dim r As New cls_Member()
            ' err starts at NoError, so OtherErrors afterwards proves that OpenMemberFile set it
            ' for each file.
            Dim err As enu_ErrorCode = enu_ErrorCode.NoError
            r.OpenMemberFile(FileName, False, False, err)
            Assert.Equal(enu_ErrorCode.OtherErrors, err)
            ' A refused file leaves the new member as constructed: length 0 and no load cases,
            ' nothing partly read.
            Assert.Equal(0.0, r.Length)
            Assert.Empty(r.LoadCases)
        Next
    End Sub

End Class
