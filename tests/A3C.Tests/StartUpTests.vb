''' <summary>
''' Le démarrage par les routines de Mod_StartUp / Mod_Tools : dossiers de l'utilisateur et
''' copies des bases (Prepare_Environnement), fichier Member.INI (Write_INIFile / Read_INIFile), drapeau
''' d'édition Member.bin.
''' </summary>
Public Class StartUpTests

    <Fact>
    Public Sub PrepareEnvironnement_CreatesUserFoldersAndCopiesDatabases()
        TestEnvironment.Prepare()

        Assert.True(Directory.Exists(DirectoryMEMBER.Config))
        ' The Config folder name carries the program version after "Config ".
        Assert.EndsWith("Config " & GetVersion(), DirectoryMEMBER.Config)
        Assert.True(Directory.Exists(DirectoryMEMBER.UserDatabase))
        Assert.True(Directory.Exists(DirectoryMEMBER.Working))
        For Each Base As String In {"AM_HRProfiles.bdb", "AM_HRSteels.bdb", "CHSProfiles.bdb", "SHSProfiles.bdb", "RHSProfiles.bdb", "HSSteels.bdb", "PRS.TXT", "MATERIAUPROTECTION.DB", "FIREPROTMAT.DBB"}
            ' Each listed database in the user folder must be a byte-for-byte copy of the one in
            ' the installation folder.
            Assert.Equal(File.ReadAllBytes(Path.Combine(InstallDir, Base)), File.ReadAllBytes(DirectoryMEMBER.UserDatabase & "\" & Base))
        Next
        ' Langue de l'interface et de la note trouvées dans le dossier d'installation, copies "User" dans Config
        Assert.Equal("English", InformationMEMBER.Langue)
        Assert.Equal("English", InformationMEMBER.LangueNDC)
        Assert.True(File.Exists(FileMEMBER.LangueUser))
        Assert.True(File.Exists(FileMEMBER.ExpertMode))
        ' Non-empty lists show that start-up also loaded the welded-section catalogue and the
        ' contour protection materials, not only copied the files.
        Assert.True(CataloguePRS.Count > 0)
        Assert.True(ProtectionMaterials(Enum_FireProtection.Contour).Count > 0)
    End Sub

    <Fact>
    Public Sub MissingMemberBin_IsWrittenWith1000_AndThePriroNorEditionIsChosen()
        TestEnvironment.Prepare()
        Dim Bin As String = DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & ".bin"
        ' Deleting the .bin forces the case where it is missing; the start-up must then recreate
        ' it with 1000 and select PriroNor.
        File.Delete(Bin)

        TestEnvironment.StartUp("VersionGarledorOuELNEVIK")

        Assert.Equal("1000", File.ReadAllText(Bin).Trim())
        Assert.Equal(Enum_Version_ELNEVIK_PriroNor.PriroNor, GarledorOuELNEVIK)
    End Sub

    <Fact>
    Public Sub WriteINIFile_ThenReadINIFile_GivesBackTheSettings()
        TestEnvironment.Prepare()
        ' These settings are shared globals, so they are saved here and put back in Finally, where
        ' the INI file is also deleted.
        Dim Saved As String() = {InformationMEMBER.UserName, InformationMEMBER.Company, InformationMEMBER.LangueNDC, FileMEMBER.LangueNDC}
        Dim SavedGamma As strucCoefficientsPartiels = GammaFactorsDefaut, SavedEC As strucEurocodesFactors = EurocodesFactorsDefaut
        Try
            ' Every setting is first set to one value and written, then overwritten with a
            ' different value before Read_INIFile, so each assert passes only if the value came
            ' back from the file.
            indLengthUnit = 2 : indDimensionUnit = 0 : indForceUnit = 1
            InformationMEMBER.UserName = "J. Martin" : InformationMEMBER.Company = "Acier & Co"
            InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Intermediaire
            ' Reading back "User" must also switch FileMEMBER.LangueNDC to LangueNDCUser, as
            ' asserted below.
            InformationMEMBER.LangueNDC = "User"
            lWebVersionControl = False : lWebSectionsControl = True
            GammaFactorsDefaut.GammaM1 = 1.1 : EurocodesFactorsDefaut.LiveLoadsPercent = 30 : EurocodesFactorsDefaut.DeflectionsCheck = True
            ' Paths with drive letters, backslashes and dots must come back in the same order.
            lstRecentFiles.Clear() : lstRecentFiles.AddRange({"C:\Work\beam1.a3c", "D:\Projects\column.a3c"})
            Write_INIFile()

            indLengthUnit = 0 : indDimensionUnit = 1 : indForceUnit = 0
            InformationMEMBER.UserName = "" : InformationMEMBER.Company = ""
            InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Detaillee
            InformationMEMBER.LangueNDC = "English"
            lWebVersionControl = True : lWebSectionsControl = False
            GammaFactorsDefaut.GammaM1 = 1 : EurocodesFactorsDefaut.LiveLoadsPercent = 20 : EurocodesFactorsDefaut.DeflectionsCheck = False
            lstRecentFiles.Clear()
            Read_INIFile()

            Assert.Equal(New Short() {2, 0, 1}, {indLengthUnit, indDimensionUnit, indForceUnit})
            Assert.Equal("J. Martin", InformationMEMBER.UserName)
            Assert.Equal("Acier & Co", InformationMEMBER.Company)
            Assert.Equal(Enum_NiveauDetailNDC.Intermediaire, InformationMEMBER.NiveauNDC)
            Assert.Equal("User", InformationMEMBER.LangueNDC)
            Assert.Equal(FileMEMBER.LangueNDCUser, FileMEMBER.LangueNDC)
            Assert.False(lWebVersionControl)
            Assert.True(lWebSectionsControl)
            Assert.Equal(1.1, GammaFactorsDefaut.GammaM1, 6)
            Assert.Equal(30, EurocodesFactorsDefaut.LiveLoadsPercent)
            Assert.True(EurocodesFactorsDefaut.DeflectionsCheck)
            Assert.Equal({"C:\Work\beam1.a3c", "D:\Projects\column.a3c"}, lstRecentFiles)
        Finally
            InformationMEMBER.UserName = Saved(0) : InformationMEMBER.Company = Saved(1)
            InformationMEMBER.LangueNDC = Saved(2) : FileMEMBER.LangueNDC = Saved(3)
            GammaFactorsDefaut = SavedGamma : EurocodesFactorsDefaut = SavedEC
            ' Units and web flags are reset to fixed values (0, 2, 0 and True) rather than to
            ' saved ones.
            indLengthUnit = 0 : indDimensionUnit = 2 : indForceUnit = 0 : lWebVersionControl = True : lWebSectionsControl = True
            lstRecentFiles.Clear()
            File.Delete(FileMEMBER.INI)
        End Try
    End Sub

    ''' <summary>
    ''' Valeurs hors limites dans Member.INI : chacune reprend la valeur par défaut écrite dans Read_INIFile.
    ''' </summary>
    <Fact>
    Public Sub ReadINIFile_ReplacesOutOfRangeValuesByTheDefaults()
        TestEnvironment.Prepare()
        Dim SavedGamma As strucCoefficientsPartiels = GammaFactorsDefaut, SavedEC As strucEurocodesFactors = EurocodesFactorsDefaut
        Try
            ' Each key holds a value that Read_INIFile does not accept, and the asserts pair them
            ' with its defaults: SHEET 7 gives Synthese; FT, IN and KIP give units 0, 1, 0; GAMC
            ' 2.5 gives 1.5; GAM0 0.9 gives 1.0; FMAX 0 gives 2.6; LIVELOADS 100 gives 20;
            ' ANMOMENT 3 gives Clause6322; "maybe" gives True.
            File.WriteAllLines(FileMEMBER.INI, {"SHEET = 7", "U_LENGTHS = FT", "U_DIMENSIONS = IN", "U_FORCES = KIP", "GAMC = 2.5", "GAM0 = 0.9", "FMAX = 0", "LIVELOADS = 100", "ANMOMENT = 3", "WEBVERSION = maybe"})
            ' The globals are set to values other than the defaults, so an assert can only pass if
            ' Read_INIFile itself replaced the value, not because it was left over.
            lWebVersionControl = False : InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Detaillee
            indLengthUnit = 2 : indDimensionUnit = 2 : indForceUnit = 2
            GammaFactorsDefaut.Gammac = 1.3 : GammaFactorsDefaut.GammaM0 = 1.05 : EurocodesFactorsDefaut.FLim = 3
            EurocodesFactorsDefaut.LiveLoadsPercent = 40 : EurocodesFactorsDefaut.BucklingM = Enum_BucklingM.Clause6323

            Read_INIFile()

            Assert.Equal(Enum_NiveauDetailNDC.Synthese, InformationMEMBER.NiveauNDC)
            Assert.Equal(New Short() {0, 1, 0}, {indLengthUnit, indDimensionUnit, indForceUnit})
            Assert.Equal(1.5, GammaFactorsDefaut.Gammac)
            Assert.Equal(1.0, GammaFactorsDefaut.GammaM0)
            Assert.Equal(2.6, EurocodesFactorsDefaut.FLim)
            Assert.Equal(20, EurocodesFactorsDefaut.LiveLoadsPercent)
            Assert.Equal(Enum_BucklingM.Clause6322, EurocodesFactorsDefaut.BucklingM)
            Assert.True(lWebVersionControl)
        Finally
            ' NiveauNDC goes back to Detaillee and the INI file is removed, so later tests start
            ' without this file.
            GammaFactorsDefaut = SavedGamma : EurocodesFactorsDefaut = SavedEC
            InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Detaillee
            indLengthUnit = 0 : indDimensionUnit = 2 : indForceUnit = 0 : lWebVersionControl = True
            File.Delete(FileMEMBER.INI)
        End Try
    End Sub

End Class
