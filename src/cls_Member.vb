' Loads a member description file into this object, one marked block at a time: #IDENTIFICATION,
' #MEMBERDATA, #EUROCODES, #PRSCATALOGUE, #COMPOSITE, #RESTRAINTS, #LOADS, #FIRE,
' #PROTECTIONMATERIAL, #GAMMAFACTORS, #COMBINATIONS and #CALCULATION. For each block,
' cls_LinesOfFile fills one shared dictionary, and ValideSaisieTextBox checks each value before it
' is stored. A single flag gates every block, so the first rejected or missing key skips all later
' blocks and decides the ErrorCode. Many blocks branch on Version and on ElementType: older files
' get fixed defaults, and composite and steel members read different keys. Welded profiles in
' #COMPOSITE are looked up in the catalogue that #PRSCATALOGUE has just rebuilt, so that order of
' blocks matters. After a successful load the method reports unresolved selected profiles, merges
' a new protection material into the stored list, and prepares the drawing section.
Imports System.Math

Partial Public Class cls_Member

    ''' <summary>
    ''' Fills the member's fields in a fixed order and returns the outcome only through ErrorCode:
    ''' NoError when every required block was accepted, OtherErrors otherwise. Nothing is rolled
    ''' back on failure, so fields assigned before the failing key keep their new values. Messages,
    ''' the protection material merge and InitialiseGraphicalSection come after the ErrorCode is
    ''' set.
    ''' </summary>
    Public Sub OpenMemberFile(ByVal FileName As String, ByVal lShowMessages As Boolean, ByVal lTable As Boolean, ByRef ErrorCode As enu_ErrorCode)

        ' lShowMessages : messages à l'écran (False en mode batch). lTable : False chez tous les
        ' appelants. Le résultat est rendu dans ErrorCode.
        Dim lDataIsValid As Boolean
        Dim I As Integer
        Dim J As Integer
        ' The same dictionary object is handed to every CreationBloc call and every key below is
        ' looked up in it. Indexing a key that is absent throws KeyNotFoundException, which each
        ' block's Catch turns into lDataIsValid = False.
        Dim aDoubleDictionary As New Dictionary(Of String, String)
        Dim aDoubleLine As cls_LinesOfFile
        ' Collects the labels of selected profiles that could not be resolved. They do not fail
        ' the load: they are left out of SelectedProfiles and listed together in one message at
        ' the end.
        Dim aDoubleProfiles As New List(Of String)
        ' Set only in the Finally of the version check and read again when the error message is
        ' chosen. A file whose version matches no VERSIONS entry gets the VERSION message; any
        ' other failure gets the generic FILE message.
        Dim lVersionFound As Boolean = False
        ' Scratch target for values whose text is only checked. Each call in an AndAlso chain
        ' overwrites it, so the flags and load values are later converted again from the raw
        ' dictionary strings rather than taken from valDouble.
        Dim valDouble As Double
        Dim NBPRS As Integer
        Dim valInteger As Integer
        Dim NoThickness As Integer
        Dim NBSELECTED As Integer
        Dim SPRS As cls_Section
        Dim lProfileNotFound As Boolean
        Dim lFound As Boolean

        ' The one validity flag of the method. Every later block tests it before reading, so once
        ' it is False no further block is opened and the error branch at the end runs.
        lDataIsValid = True
        ' Keeps the file name without its folder and without its last four characters. For
        ' example, "C:\Work\Beam1.xyz" has its last backslash at 7 and length 17, so the substring
        ' starts at 8 and takes 17 - 7 - 5 = 5 characters, giving "Beam1".
        Title = FileName.Substring(FileName.LastIndexOf("\") + 1, FileName.Length - FileName.LastIndexOf("\") - 5)

        '#IDENTIFICATION'-------------------------------------------------------------------------------------
        aDoubleLine = New cls_LinesOfFile(FileName, "#IDENTIFICATION")
        ' CreationBloc loads the entries of the block named in the constructor into
        ' aDoubleDictionary, and the keys below are then read from there.
        aDoubleLine.CreationBloc(aDoubleDictionary)
        '-VERSION
        Try
            ' Version is read first because most later blocks branch on it. A zero return from
            ' ValideSaisieTextBox does not yet accept the file: the Finally below still requires
            ' Version to equal one of the VERSIONS entries.
            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("VERSION"), True, True, 1, False, False, -1, False, Version) = 0)
        Catch ex As Exception
            ' A file without a VERSION key throws here and is treated as a VERSIONS(3) file.
            ' lDataIsValid is left True, so such a file still loads, with the older layout and its
            ' defaults.
            Version = VERSIONS(3)
        Finally
            ' This search runs after both the normal path and the exception path, so a version
            ' that is not listed is rejected even when its text was accepted as a value.
            For I = 0 To VERSIONS.GetUpperBound(0)
                If VERSIONS(I) = Version Then
                    lVersionFound = True
                    Exit For
                End If
            Next
            If Not lVersionFound Then lDataIsValid = False
        End Try

        If lDataIsValid Then
            Try
                ' The header texts are copied as written, with no further check. Only their
                ' presence is required: one missing key fails the file.
                UserName = aDoubleDictionary("USER")
                Company = aDoubleDictionary("COMPANY")
                JobTitle = aDoubleDictionary("JOBTITLE")
                Reference = aDoubleDictionary("REFERENCE")
            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            aDoubleLine = New cls_LinesOfFile(FileName, "#MEMBERDATA")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' LENGTH, LEFTWIDTH and RIGHTWIDTH are all required. AndAlso stops at the first
                ' rejected value, so the fields after it keep their previous values. Length is
                ' used later as the upper limit for restraint and load positions.
                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LENGTH"), True, False, 0, False, False, 0, False, Length) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("LEFTWIDTH"), True, True, 0, False, False, 0, False, LeftWidth) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("RIGHTWIDTH"), True, True, 0, False, False, 0, False, RightWidth) = 0)
            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            ' Element type and orientation exist in the file only from VERSIONS(6) onward. Older
            ' files are always read as horizontal steel members, which also keeps them out of the
            ' #COMPOSITE block.
            If Version >= VERSIONS(6) Then
                Try
                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("ELEMENTTYPE"), True, True, 0, True, True, 4, True, ElementType) = 0)
                Catch ex As Exception
                    lDataIsValid = False
                End Try
            Else
                ElementType = Enum_ElementTypes.Steel
                Orientation = Enum_Orientation.Horizontal
            End If
        End If

        ' The composite section receives the element type before any #COMPOSITE data is read into
        ' it. This also happens for plain steel members.
        If lDataIsValid Then CompositeSection.ElementType = ElementType

        If lDataIsValid Then
            ' Orientation is read only for steel members from VERSIONS(6) onward. A composite
            ' element keeps whatever Orientation it already had.
            If ElementType = Enum_ElementTypes.Steel Then
                If Version >= VERSIONS(6) Then
                    Try
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("ORIENTATION"), True, True, 0, True, True, 1, True, Orientation) = 0)
                    Catch ex As Exception
                        lDataIsValid = False
                    End Try
                End If
            End If
        End If

        If lDataIsValid Then
            ' Support type and bending axis are read only for steel. Composite elements are forced
            ' to simply supported and biaxial. That choice later makes the left end moments and
            ' all z-z load data be read for every composite file.
            If ElementType = Enum_ElementTypes.Steel Then
                Try
                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("TYPEOFSUPPORT"), True, True, 0, True, True, 1, True, TypeOfSupport) = 0 AndAlso _
                                    ValideSaisieTextBox(aDoubleDictionary("BENDINGAXE"), True, True, 0, True, True, 2, True, BendingAxis) = 0)
                Catch ex As Exception
                    lDataIsValid = False
                End Try
            Else
                TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                BendingAxis = Enum_BendingAxis.BiAxial
            End If
        End If

        ' Famille de la section (I, CHS, SHS, RHS) et longueur de flambement, absentes des fichiers
        ' plus anciens : la barre garde alors ses valeurs.
        If lDataIsValid AndAlso aDoubleDictionary.ContainsKey("PROFILETYPE") Then
            ' The value passes through valInteger and reaches Section.TypeOfProfile only after it
            ' is accepted, so a rejected type leaves the section's current type untouched.
            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PROFILETYPE"), True, True, 0, True, True, 8, True, valInteger) = 0)
            If lDataIsValid Then Section.TypeOfProfile = valInteger
        End If
        If lDataIsValid AndAlso aDoubleDictionary.ContainsKey("BUCKLINGLENGTH") Then
            ' A key with the same name also appears in #FIRE. This one, from #MEMBERDATA, fills
            ' the member's BucklingLength; the #FIRE one fills Fire.BucklingLengthCoef.
            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("BUCKLINGLENGTH"), True, True, 0, False, False, 0, False, BucklingLength) = 0)
        End If

        '#EUROCODES ----------------------------------------------------------------------------------------
        If lDataIsValid Then
            ' #EUROCODES is read for every version. Each key in the chain below is required, and
            ' one missing key throws into this block's Catch.
            aDoubleLine = New cls_LinesOfFile(FileName, "#EUROCODES")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' DEFLECTIONSCHECK, VIBRATIONSCHECK and CORRECTIONFACTOR are only checked here,
                ' into valDouble. Their Boolean fields are set just after this chain, from the raw
                ' text.
                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("WMAXLIM"), True, True, 10, True, True, 1000, True, ECFactors.WmaxLim) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("W3LIM"), True, True, 10, True, True, 1000, True, ECFactors.W3Lim) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("FLIM"), True, True, 0.1, True, True, 1000, False, ECFactors.FLim) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("ETA"), True, True, 1, True, True, 2, False, ECFactors.Eta) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("BUCKLINGM"), True, True, 0, True, True, 1, True, ECFactors.BucklingM) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("BUCKLINGMN"), True, True, 0, True, True, 1, True, ECFactors.BucklingMN) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("RECOMMENDED"), True, True, 0, True, True, 1, True, ECFactors.RecommendedValues) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("DEFLECTIONSCHECK"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("VIBRATIONSCHECK"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("STEELSTANDARD"), True, True, 0, True, True, 1, True, ECFactors.SteelStandard) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("LIVELOADSPERCENT"), True, True, 0, True, True, 100, False, ECFactors.LiveLoadsPercent) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("CORRECTIONFACTOR"), True, True, 0, True, True, 1, True, valDouble) = 0)

                If lDataIsValid Then
                    ' CInt(...) = 1 turns an accepted 0/1 text into a Boolean. For example, "1"
                    ' gives True and "0" gives False.
                    ECFactors.DeflectionsCheck = (CInt(aDoubleDictionary("DEFLECTIONSCHECK")) = 1)
                    ECFactors.VibrationsCheck = (CInt(aDoubleDictionary("VIBRATIONSCHECK")) = 1)
                    ECFactors.CorrectionFactor = (CInt(aDoubleDictionary("CORRECTIONFACTOR")) = 1)
                End If

                If lDataIsValid Then
                    ' MPL and SECONDORDER are read from VERSIONS(6) onward. Older files get
                    ' Simplified and Exact instead.
                    If Version >= VERSIONS(6) Then
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("MPL"), True, True, 0, True, True, 1, True, ECFactors.PlasticMoment) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("SECONDORDER"), True, True, 0, True, True, 1, True, ECFactors.SecondOrder) = 0)
                    Else
                        ECFactors.PlasticMoment = Enum_PlasticMoment.Simplified
                        ECFactors.SecondOrder = Enum_SecondOrder.Exact
                    End If
                End If

                ' MAX2VARIABLES marks the newer layout of this block. Once it is present,
                ' LTBANALYSIS must be present too, or the lookup throws and the file is rejected.
                ' Files without it keep the current lMax2Variables and LTBAnslysis.
                If lDataIsValid AndAlso aDoubleDictionary.ContainsKey("MAX2VARIABLES") Then
                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("MAX2VARIABLES"), True, True, 0, True, True, 1, True, valInteger) = 0 AndAlso _
                                    ValideSaisieTextBox(aDoubleDictionary("LTBANALYSIS"), True, True, 0, True, True, 1, True, ECFactors.LTBAnslysis) = 0)
                    ' Set only after both values are accepted, so a rejected LTBANALYSIS leaves
                    ' lMax2Variables as it was.
                    If lDataIsValid Then ECFactors.lMax2Variables = (valInteger = 1)
                End If

            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            If Version >= VERSIONS(6) Then
                ' From VERSIONS(6) onward the welded-dimension catalogue is rebuilt from the file.
                ' #COMPOSITE reads labels out of it. For steel members, #CALCULATION clears and
                ' rebuilds it again from its own NBPRS entries.
                aDoubleLine = New cls_LinesOfFile(FileName, "#PRSCATALOGUE")
                aDoubleLine.CreationBloc(aDoubleDictionary)
                Try
                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBPRS"), True, True, 0, False, False, -1, True, NBPRS) = 0)

                    ' One working section is refilled on each pass. The catalogue receives a new
                    ' cls_Section built from it, not SPRS itself, so the next pass does not
                    ' overwrite an entry that is already stored.
                    SPRS = New cls_Section(enu_TypeOfProfile.Welded_Dimensions)

                    If lDataIsValid Then
                        ' The catalogue is cleared only after NBPRS has been accepted, so a
                        ' rejected count leaves the previous entries in place.
                        CataloguePRSDimensions.Clear()

                        ' With NBPRS = 0 the loop does not run and the catalogue stays empty. File
                        ' keys are numbered from 1, so pass I = 0 reads "PRS 1 LABEL", "PRS 1 HT",
                        ' and so on.
                        For I = 0 To NBPRS - 1
                            SPRS.Gamme = "PRS"
                            SPRS.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
                            SPRS.Etiquette = aDoubleDictionary("PRS " & I + 1 & " LABEL")
                            ' Besides the five values, the flanges and root radii must fit inside
                            ' the section. For example, Ht = 300, Tf = 15, Rc = 10 passes because
                            ' 300 > 30 + 20. Bf = 150, Tw = 8 passes because 150 > 8 + 20. Ht = 40
                            ' with the same Tf and Rc fails, because 40 < 50.
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PRS " & I + 1 & " HT"), True, False, 0, False, False, -1, False, SPRS.Ht) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("PRS " & I + 1 & " BF"), True, False, 0, False, False, -1, False, SPRS.Bf) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("PRS " & I + 1 & " TF"), True, False, 0, False, False, -1, False, SPRS.Tf) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("PRS " & I + 1 & " TW"), True, False, 0, False, False, -1, False, SPRS.Tw) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("PRS " & I + 1 & " RC"), True, True, 0, False, False, -1, False, SPRS.Rc) = 0 AndAlso _
                                            SPRS.Ht > 2 * SPRS.Tf + 2 * SPRS.Rc AndAlso SPRS.Bf > SPRS.Tw + 2 * SPRS.Rc)
                            If lDataIsValid Then
                                ' Dictionary.Add throws when the label is already a key, so two
                                ' catalogue entries with the same label reject the whole file
                                ' through the Catch.
                                CataloguePRSDimensions.Add(SPRS.Etiquette, New cls_Section(SPRS))
                            Else
                                ' The first bad entry stops the loop, and entries stored before it
                                ' remain in CataloguePRSDimensions.
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                    lDataIsValid = False
                End Try
            End If
        End If

        If lDataIsValid Then
            If Version >= VERSIONS(6) Then
                ' Composite data is read only for non-steel elements, and only from VERSIONS(6)
                ' onward. Steel members keep CompositeSection as it was, apart from its
                ' ElementType.
                If ElementType <> Enum_ElementTypes.Steel Then
                    Try
                        lProfileNotFound = False

                        aDoubleLine = New cls_LinesOfFile(FileName, "#COMPOSITE")

                        aDoubleLine.CreationBloc(aDoubleDictionary)

                        ' Gamme and label are stored first because every lookup branch below keys
                        ' on them. The profile type then decides which catalogue is consulted.
                        CompositeSection.Section.Gamme = aDoubleDictionary("PROFILE GAMME")
                        CompositeSection.Section.Etiquette = aDoubleDictionary("PROFILE LABEL")

                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PROFILE TYPE"), True, True, 0, True, True, 8, True, CompositeSection.Section.TypeOfProfile) = 0)

                        lProfileNotFound = False

                        If lDataIsValid Then
                            ' The Welded_Dimensions lookup relies on CataloguePRSDimensions, which
                            ' #PRSCATALOGUE filled just before. That block must therefore stay
                            ' ahead of #COMPOSITE. The welded branches apply only when
                            ' GarledorOuELNEVIK is ELNEVIK. Otherwise every profile type falls
                            ' through to the general Catalogue lookup.
                            If CompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions AndAlso GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                                If CataloguePRSDimensions.ContainsKey(CompositeSection.Section.Etiquette) Then
                                    ' The whole Section object is replaced by a new one built from
                                    ' the catalogue entry. Everything read later for PROFILE
                                    ' therefore goes into that new object.
                                    CompositeSection.Section = New cls_Section(CataloguePRSDimensions(CompositeSection.Section.Etiquette))
                                Else
                                    lProfileNotFound = True
                                End If
                            ElseIf CompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue AndAlso GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                                If CataloguePRS.ContainsKey(CompositeSection.Section.Gamme) AndAlso CataloguePRS(CompositeSection.Section.Gamme).PRS.ContainsKey(CompositeSection.Section.Etiquette) Then
                                    ' The ContainsKey checks above make sure both the gamme and
                                    ' the label exist in CataloguePRS before the transfer is
                                    ' called.
                                    CompositeSection.Section.TransfertFromCataloguePRS()
                                Else
                                    lProfileNotFound = True
                                End If
                            ElseIf Catalogue.ContainsKey(CompositeSection.Section.Gamme) AndAlso Catalogue(CompositeSection.Section.Gamme).ContainsKey(CompositeSection.Section.Etiquette) Then
                                CompositeSection.Section.TransfertFromCatalogue()
                            ElseIf FindProfile(aDoubleDictionary, "PROFILE", CompositeSection.Section) Then
                            Else
                                lProfileNotFound = True
                            End If

                            ' The fallback applies only when the profile was not found, only for
                            ' ELNEVIK, and only if the file carries PROFILE HT. Once HT is
                            ' present, BF, TF, TW and RC must also be present, or the key lookup
                            ' throws and the file is rejected.
                            If lProfileNotFound AndAlso GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK AndAlso aDoubleDictionary.ContainsKey("PROFILE HT") Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PROFILE HT"), True, False, 0, False, False, 0, False, CompositeSection.Section.Ht) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("PROFILE BF"), True, False, 0, False, False, 0, False, CompositeSection.Section.Bf) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("PROFILE TF"), True, False, 0, False, False, 0, False, CompositeSection.Section.Tf) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("PROFILE TW"), True, False, 0, False, False, 0, False, CompositeSection.Section.Tw) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("PROFILE RC"), True, True, 0, False, False, 0, False, CompositeSection.Section.Rc) = 0)
                                ' The same fit check as for catalogue entries: the height must
                                ' exceed two flanges plus two root radii, and the width must
                                ' exceed the web plus two root radii.
                                lDataIsValid = lDataIsValid AndAlso CompositeSection.Section.Ht > 2 * CompositeSection.Section.Tf + 2 * CompositeSection.Section.Rc AndAlso CompositeSection.Section.Bf > CompositeSection.Section.Tw + 2 * CompositeSection.Section.Rc

                                If lDataIsValid Then
                                    CompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
                                    ' The section built from dimensions is stored in
                                    ' CataloguePRSDimensions under its label with the type
                                    ' Welded_Dimensions. Add throws if the label is already a key,
                                    ' and the Catch then rejects the file.
                                    CataloguePRSDimensions.Add(CompositeSection.Section.Etiquette, New cls_Section(CompositeSection.Section))
                                    lProfileNotFound = False
                                End If
                            End If
                        End If

                        If lDataIsValid Then
                            ' A resolved profile continues with its steel and reinforcement data.
                            ' A profile that stays unresolved goes to the Else, which keeps the
                            ' file valid but replaces the composite section with a default one.
                            If Not lProfileNotFound Then
                                If lDataIsValid Then
                                    ' ReadSteel uses the same PROFILE key prefix as FindProfile,
                                    ' and its Boolean result decides validity directly.
                                    lDataIsValid = ReadSteel(aDoubleDictionary, "PROFILE", CompositeSection.Section)
                                End If

                                ' The longitudinal diameter is first checked against
                                ' LongDiameters(0) and LongDiameters(9) as bounds. It must then
                                ' match one of the ten table entries. Only the matching index is
                                ' kept, in ind_dLongBars.
                                If lDataIsValid Then lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LONGDIAMETER"), True, True, LongDiameters(0), True, True, LongDiameters(9), False, valDouble) = 0)

                                If lDataIsValid Then
                                    lFound = False
                                    For I = 0 To 9
                                        ' Table entries count as equal within 0.000001 /
                                        ' kLengthUnits(2), so a diameter written with rounding
                                        ' still maps to its index. If no entry matches, lFound
                                        ' stays False and the file is rejected.
                                        If Abs(LongDiameters(I) - valDouble) <= 0.000001 / kLengthUnits(2) Then
                                            CompositeSection.ind_dLongBars = I
                                            lFound = True
                                            Exit For
                                        End If
                                    Next
                                    lDataIsValid = lFound
                                End If

                                ' The same check against the four entries of TransDiameters, with
                                ' ind_dTransBars as the result. Later bounds for covers and
                                ' dimensions use both indexes.
                                If lDataIsValid Then lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("TRANSDIAMETER"), True, True, TransDiameters(0), True, True, TransDiameters(3), False, valDouble) = 0)

                                If lDataIsValid Then
                                    lFound = False
                                    For I = 0 To 3
                                        If Abs(TransDiameters(I) - valDouble) <= 0.000001 / kLengthUnits(2) Then
                                            CompositeSection.ind_dTransBars = I
                                            lFound = True
                                            Exit For
                                        End If
                                    Next
                                    lDataIsValid = lFound
                                End If

                                If lDataIsValid Then
                                    ' lDataIsValid is cleared before the search, so the file is
                                    ' rejected unless STRUCCLASS equals one of
                                    ' str_StructuralClass(0) to (5) exactly. The index of the
                                    ' match becomes StructuralClass.
                                    lDataIsValid = False
                                    For I = 0 To 5

                                        If str_StructuralClass(I) = aDoubleDictionary("STRUCCLASS") Then
                                            lDataIsValid = True
                                            CompositeSection.StructuralClass = I
                                            Exit For
                                        End If
                                    Next
                                End If

                                If lDataIsValid Then
                                    lDataIsValid = False
                                    For I = 0 To 10
                                        ' Same rule for EXPOCLASS against the eleven entries of
                                        ' str_ExposureClass. Cnom is indexed by this value further
                                        ' on.
                                        If str_ExposureClass(I) = aDoubleDictionary("EXPOCLASS") Then
                                            lDataIsValid = True
                                            CompositeSection.ExposureClass = I
                                            Exit For
                                        End If
                                    Next
                                End If

                                If lDataIsValid Then
                                    lDataIsValid = False
                                    For I = 0 To 6
                                        ' Same rule for CONCRETECLASS against the seven entries of
                                        ' str_ConcreteClass.
                                        If str_ConcreteClass(I) = aDoubleDictionary("CONCRETECLASS") Then
                                            lDataIsValid = True
                                            CompositeSection.ConcreteClass = I
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' The lower bound for csy comes from Cnom indexed by structural
                                ' class, exposure class and longitudinal bar index. All three must
                                ' therefore be read before this line.
                                ' Poteaux circulaires et profils creux remplis : diamètre, enrobage et
                                ' barres du béton circulaire, et le profil creux extérieur.
                                Dim lEncased As Boolean = (ElementType = Enum_ElementTypes.FullyEncased OrElse ElementType = Enum_ElementTypes.PartiallyEncased)
                                ' This branch is taken only when lEncased is False. It reads CSC,
                                ' the bar count and two 0/1 flags. It then reads the outer
                                ' diameter for Circular_I, or the outer tube for CHS_I.
                                If lDataIsValid AndAlso Not lEncased Then
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CSC"), True, True, 0, False, False, -1, False, CompositeSection.csc) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("NBBARSCIRC"), True, True, 0, False, False, -1, True, CompositeSection.nbBarsCirculaire) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("BARSONAXIS"), True, True, 0, True, True, 1, True, valInteger) = 0)
                                    If lDataIsValid Then CompositeSection.lBarsOnAxis = (valInteger = 1)
                                    If lDataIsValid Then lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CONFINEMENT"), True, True, 0, True, True, 1, True, valInteger) = 0)
                                    If lDataIsValid Then CompositeSection.lConfinementCHS = (valInteger = 1)
                                    If lDataIsValid AndAlso ElementType = Enum_ElementTypes.Circular_I Then
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("DEXTCIRC"), True, False, 0, False, False, -1, False, CompositeSection.DextPoteauCirculaire) = 0)
                                    End If
                                    If lDataIsValid AndAlso ElementType = Enum_ElementTypes.CHS_I Then
                                        CompositeSection.CHS_Exterior.Gamme = aDoubleDictionary("CHS GAMME")
                                        CompositeSection.CHS_Exterior.Etiquette = aDoubleDictionary("CHS LABEL")
                                        ' CHS TYPE is validated with 3 and 4 as its bounds.
                                        ' FindProfile and ReadSteel then both work on the CHS key
                                        ' prefix, and both must return True.
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CHS TYPE"), True, True, 3, True, True, 4, True, CompositeSection.CHS_Exterior.TypeOfProfile) = 0)
                                        lDataIsValid = lDataIsValid AndAlso FindProfile(aDoubleDictionary, "CHS", CompositeSection.CHS_Exterior) AndAlso _
                                                       ReadSteel(aDoubleDictionary, "CHS", CompositeSection.CHS_Exterior)
                                    End If
                                    ' Called only when every read of this branch has succeeded, so
                                    ' the circular bar positions are computed from the accepted
                                    ' values.
                                    If lDataIsValid Then CompositeSection.MAJ_PositionBarresCirculaire()
                                End If

                                If lDataIsValid AndAlso lEncased Then lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CSY"), True, True, Cnom(CompositeSection.StructuralClass, CompositeSection.ExposureClass, CompositeSection.ind_dLongBars), False, False, -1, False, CompositeSection.csy) = 0)

                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.FullyEncased Then
                                    ' This is the lowest accepted CSZ, from two candidates. Take
                                    ' Cnom = 30, transverse 8, longitudinal 16, Bf = 300 and
                                    ' kLengthUnits(2) = 1: Max(30+8+16 = 54, Max(40, 50) = 50) =
                                    ' 54, so the bound is 54 - 24 = 30, minus the tolerance. With
                                    ' Cnom = 20 it becomes Max(44, 50) - 24 = 26.
                                    Dim aDim As Double = Max(Cnom(CompositeSection.StructuralClass, CompositeSection.ExposureClass, CompositeSection.ind_dLongBars) + TransDiameters(CompositeSection.ind_dTransBars) + LongDiameters(CompositeSection.ind_dLongBars), _
                                                             Max(40 / kLengthUnits(2), CompositeSection.Section.Bf / 6)) - TransDiameters(CompositeSection.ind_dTransBars) - LongDiameters(CompositeSection.ind_dLongBars) - 0.000001 / kLengthUnits(2)
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CSZ"), True, True, aDim, False, False, -1, False, CompositeSection.csz) = 0)
                                End If

                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.PartiallyEncased Then
                                    Dim aDim As Double
                                    Dim aDim2 As Double = 0
                                    ' EF lies between these two bounds. The lower bound is the
                                    ' root radius less half a longitudinal bar and one transverse
                                    ' bar, never below 0. For example, R = 18, diameters 16 and 8:
                                    ' 18 - 8 - 8 = 2. The upper bound is never below the lower
                                    ' one. With Ht = 300, Tf = 15, DistanceMin2Bars = 20: (300 -
                                    ' 30 - 16 - 36 - 16) / 2 = 101.
                                    aDim = Max(aDim2, CompositeSection.Section.R - LongDiameters(CompositeSection.ind_dLongBars) / 2 - TransDiameters(CompositeSection.ind_dTransBars)) - 0.000001 / kLengthUnits(2)
                                    aDim2 = Max((CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - 2 * _
                                                 TransDiameters(CompositeSection.ind_dTransBars) - (CompositeSection.DistanceMin2Bars + _
                                                 LongDiameters(CompositeSection.ind_dLongBars)) _
                                                        * 1 - LongDiameters(CompositeSection.ind_dLongBars)) / 2 _
                                                        + 0.000001 / kLengthUnits(2), aDim)

                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("EF"), True, True, aDim, True, True, aDim2, False, CompositeSection.ef) = 0)
                                End If

                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.FullyEncased Then
                                    ' The lowest accepted HC is the steel height plus, on each
                                    ' side, the cover and both bar diameters. For example, csz =
                                    ' 30, diameters 8 and 16, Ht = 300: 2 × 54 + 300 = 408, minus
                                    ' the tolerance.
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("HC"), True, True, 2 * (CompositeSection.csz + TransDiameters(CompositeSection.ind_dTransBars) + LongDiameters(CompositeSection.ind_dLongBars)) + CompositeSection.Section.Ht - 0.000001 / kLengthUnits(2), False, False, -1, False, CompositeSection.hc) = 0)
                                End If

                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.PartiallyEncased Then
                                    ' For a partially encased element, the concrete height and
                                    ' width are taken from the steel profile and are not read from
                                    ' the file.
                                    CompositeSection.hc = CompositeSection.Section.Ht
                                End If


                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.FullyEncased Then
                                    With CompositeSection
                                        ' The width follows the same rule as HC, but uses csy and
                                        ' Bf. For example, csy = 30, diameters 8 and 16, Bf = 300:
                                        ' 2 × 54 + 300 = 408.
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("BC"), True, True, 2 * (.csy + TransDiameters(.ind_dTransBars) + LongDiameters(.ind_dLongBars)) + .Section.Bf - 0.000001 / kLengthUnits(2), False, False, -1, False, .bc) = 0)
                                    End With
                                End If

                                If lDataIsValid AndAlso ElementType = Enum_ElementTypes.PartiallyEncased Then
                                    CompositeSection.bc = CompositeSection.Section.Bf
                                End If

                                If lDataIsValid AndAlso lEncased Then
                                    ' Both counts start at 2, and their upper limits come from
                                    ' nbLayersMax and nbBarsMax as they stand after the dimensions
                                    ' above.
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBLAYERS"), True, True, 2, True, True, CompositeSection.nbLayersMax(), True, CompositeSection.nbLayers) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("NBBARS"), True, True, 2, True, True, CompositeSection.nbBarsMax(), True, CompositeSection.nbBars) = 0)
                                    If lDataIsValid Then
                                        ' A partially encased element needs an even bar count. For
                                        ' example, 6 is accepted and 5 is rejected.
                                        If ElementType = Enum_ElementTypes.PartiallyEncased Then lDataIsValid = (CompositeSection.nbBars Mod 2 = 0)
                                    End If
                                End If

                                If lDataIsValid AndAlso lEncased Then
                                    ' The layer list is rebuilt as: z1 first, then the
                                    ' intermediate layers read from the file, then a computed last
                                    ' layer. With nbLayers = 4 it becomes z1, Z2, Z3 and the
                                    ' mirrored last position.
                                    CompositeSection.z0.Clear()
                                    CompositeSection.z0.Add(CompositeSection.z1)

                                    For I = 1 To CompositeSection.nbLayers - 2
                                        CompositeSection.z0.Add(0)
                                        ' The 0 placeholder is added first so that z0(I) exists to
                                        ' receive the value. Keys start at Z2 because pass I = 1
                                        ' reads "Z" & 2. Each layer must lie at least
                                        ' DistanceMin2Bars beyond z1.
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("Z" & I + 1), True, True, CompositeSection.z1 + CompositeSection.DistanceMin2Bars - 0.000001 / kLengthUnits(2), False, False, -1, False, CompositeSection.z0(I)) = 0)
                                        If Not lDataIsValid Then Exit For
                                    Next

                                    ' The last layer mirrors z1 from h. For a partially encased
                                    ' element, the two flange thicknesses are also taken off h.
                                    If ElementType = Enum_ElementTypes.FullyEncased Then
                                        CompositeSection.z0.Add(CompositeSection.h - CompositeSection.z1)
                                    Else
                                        CompositeSection.z0.Add(CompositeSection.h - 2 * CompositeSection.Section.Tf - CompositeSection.z1)
                                    End If
                                    ' The complete list must still pass CheckLayersPosition and
                                    ' CheckLayersSymmetry. A False from either rejects the file,
                                    ' even when every value passed on its own.
                                    lDataIsValid = (lDataIsValid AndAlso CompositeSection.CheckLayersPosition AndAlso CompositeSection.CheckLayersSymmetry)
                                End If

                                If lDataIsValid AndAlso lEncased Then
                                    ' The bars across the width follow the same pattern as the
                                    ' layers: y1, then Y2 to Y(nbBars-1) from the file, then b -
                                    ' y1. For example, nbBars = 4 reads Y2 and Y3.
                                    CompositeSection.y0.Clear()
                                    CompositeSection.y0.Add(CompositeSection.y1)

                                    For I = 1 To CompositeSection.nbBars - 2
                                        CompositeSection.y0.Add(0)
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("Y" & I + 1), True, True, CompositeSection.y1 + CompositeSection.DistanceMin2Bars - 0.000001 / kLengthUnits(2), False, False, -1, False, CompositeSection.y0(I)) = 0)
                                        If Not lDataIsValid Then Exit For
                                    Next

                                    CompositeSection.y0.Add(CompositeSection.b - CompositeSection.y1)
                                    lDataIsValid = (lDataIsValid AndAlso CompositeSection.CheckBarsPosition AndAlso CompositeSection.CheckBarsSymmetry)
                                    If lDataIsValid Then
                                        ' For a partially encased element, the bar at index nbBars
                                        ' / 2 - 1 is also checked against half the flange width,
                                        ' less half the web, one transverse bar and half a
                                        ' longitudinal bar, plus the tolerance.
                                        If ElementType = Enum_ElementTypes.PartiallyEncased Then lDataIsValid = (-CompositeSection.y0(CompositeSection.nbBars / 2 - 1) <= CompositeSection.Section.Bf / 2 - CompositeSection.Section.Tw / 2 - TransDiameters(CompositeSection.ind_dTransBars) - LongDiameters(CompositeSection.ind_dLongBars) / 2 + 0.000001 / kLengthUnits(2))
                                    End If
                                End If

                                If lDataIsValid Then
                                    ' Cleared first, so only an exact match of BARSSTEELGRADE with
                                    ' one of the two str_BarsSteelGrade entries accepts the file
                                    ' and sets BarsSteelGrade.
                                    lDataIsValid = False

                                    For I = 0 To 1
                                        If str_BarsSteelGrade(I) = aDoubleDictionary("BARSSTEELGRADE") Then
                                            CompositeSection.BarsSteelGrade = I
                                            lDataIsValid = True
                                            Exit For
                                        End If
                                    Next
                                End If

                                If lDataIsValid Then
                                    ' T0 is validated with 3 as its lower bound and RH with 0 and
                                    ' 100. CALCULATED is a 0/1 flag that ends up in lCalculated.
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("T0"), True, True, 3, False, False, -1, True, CompositeSection.t0) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("RH"), True, False, 0, True, True, 100, True, CompositeSection.RH) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("CALCULATED"), True, True, 0, True, True, 1, True, valInteger) = 0)
                                    If lDataIsValid Then CompositeSection.lCalculated = (valInteger = 1)
                                End If
                            Else
                                Dim aMsgDictionary As New Dictionary(Of String, String)
                                ' The message texts come from the language file of FileMEMBER, not
                                ' from the member file being read.
                                Dim aMsgLine As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
                                aMsgLine.CreationBloc(aMsgDictionary)

                                ' English texts used when the language file has no UNRECOGNIZED or
                                ' DEFAULTPROFILE key. The empty Catch keeps any value already
                                ' read, so a missing DEFAULTPROFILE still keeps a translated first
                                ' line.
                                Dim aMsg3 As String = "Unrecognized profile"
                                Dim aMsg4 As String = "Default profile will be used"

                                Try
                                    aMsg3 = aMsgDictionary("UNRECOGNIZED")
                                    aMsg4 = aMsgDictionary("DEFAULTPROFILE")
                                Catch ex As Exception
                                Finally
                                    aMsgDictionary.Clear()
                                End Try

                                ' The message joins the first text, the unresolved label and the
                                ' second text. For example: "Unrecognized profile : HEX 999." then
                                ' a new line, then "Default profile will be used".
                                aMsg3 = aMsg3 & " : " & CompositeSection.Section.Etiquette & "." & vbCrLf & aMsg4
                                If lShowMessages Then MsgBox(aMsg3, MsgBoxStyle.Information, InformationMEMBER.SoftwareName)

                                ' The composite data is replaced by a new cls_CompositeSection for
                                ' this element type, while lDataIsValid stays True. The load
                                ' therefore goes on with that default section instead of failing.
                                CompositeSection = New cls_CompositeSection(ElementType)
                            End If
                        End If
                    Catch ex As Exception
                        lDataIsValid = False
                    End Try
                End If
            End If
        End If

        If lDataIsValid Then
            If ElementType = Enum_ElementTypes.Steel Then
                ' Only steel members read restraints from the file. Composite members always get
                ' the two end restraints set in the Else.
                aDoubleLine = New cls_LinesOfFile(FileName, "#RESTRAINTS")
                aDoubleLine.CreationBloc(aDoubleDictionary)
                Try
                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CONTINUOUS"), True, True, 0, True, True, 1, True, valDouble) = 0)
                    ' The 0/1 value is converted again from the dictionary text, because valDouble
                    ' serves only as the validation target.
                    If lDataIsValid Then LateralRestraints.IsContinue = (CInt(aDoubleDictionary("CONTINUOUS")) = 1)

                    ' Discrete restraints need between 2 and 10 positions, each within 0 to
                    ' Length.
                    ' The positions are kept with a continuous restraint as well, when the file has them.
                    If lDataIsValid AndAlso (Not LateralRestraints.IsContinue OrElse aDoubleDictionary.ContainsKey("NBRESTRAINTS")) Then
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBRESTRAINTS"), True, True, 2, True, True, 11, True, LateralRestraints.nbRestraints) = 0)

                        If lDataIsValid Then
                            ' Positions are cleared only once the count is accepted. The loop then
                            ' reads "RESTRAINT 1" to "RESTRAINT n", each validated with 0 and
                            ' Length as bounds.
                            LateralRestraints.xSections.Clear()
                            For I = 0 To LateralRestraints.nbRestraints - 1
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("RESTRAINT " & I + 1), True, True, 0, True, True, Length, False, valDouble) = 0)
                                ' Restrained flanges, Both when the file has none.
                                valInteger = enu_RestrainedFlanges.Both
                                ' The flanges key is optional. When it is absent, valInteger keeps
                                ' Both from the line above. When present, it is validated with 0
                                ' and 3 as bounds.
                                If lDataIsValid AndAlso aDoubleDictionary.ContainsKey("RESTRAINT " & I + 1 & " FLANGES") Then
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("RESTRAINT " & I + 1 & " FLANGES"), True, True, 0, True, True, 3, True, valInteger) = 0)
                                End If
                                If lDataIsValid Then
                                    LateralRestraints.xSections.Add(New cls_PunctualRestraint(valDouble, valInteger))
                                    ' Positions must not decrease along the member. For example,
                                    ' 0, 3, 6 is accepted, but 0, 3, 2 is rejected at the third
                                    ' entry. The AndAlso keeps pass I = 0 from reading the entry
                                    ' before it.
                                    If I > 0 AndAlso LateralRestraints.xSections(I).x < LateralRestraints.xSections(I - 1).x Or _
                                       LateralRestraints.xSections(I).x < 0 Or LateralRestraints.xSections(I).x > Length Then
                                        lDataIsValid = False
                                    End If
                                End If

                                If Not lDataIsValid Then Exit For
                            Next
                        End If
                    End If

                Catch ex As Exception
                    lDataIsValid = False
                End Try
            Else
                ' A composite element is restrained only at both ends, x = 0 and x = Length, on
                ' both flanges, which gives two restraints.
                LateralRestraints.IsContinue = False
                LateralRestraints.xSections.Clear()
                LateralRestraints.xSections.Add(New cls_PunctualRestraint(0, enu_RestrainedFlanges.Both))
                LateralRestraints.xSections.Add(New cls_PunctualRestraint(Length, enu_RestrainedFlanges.Both))
                LateralRestraints.nbRestraints = 2
            End If
        End If

        If lDataIsValid Then
            aDoubleLine = New cls_LinesOfFile(FileName, "#LOADS")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' nbLoadCases must lie between 1 and 4. It later sets the number of coefficients
                ' of every combination and the upper bound of each BASICLOAD.
                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("WEIGHT"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("NBLOADCASES"), True, True, 1, True, True, 4, True, nbLoadCases) = 0)
                If lDataIsValid Then
                    WeightIsTakenIntoAccount = (CInt(aDoubleDictionary("WEIGHT")) = 1)
                    ' Load cases are cleared only after the count is accepted. Each case is added
                    ' at the end of its pass, so a failure leaves only the complete cases before
                    ' it.
                    LoadCases.Clear()
                    For I = 0 To nbLoadCases - 1
                        'Load case
                        Dim aLoadCase As New cls_LoadCase(aDoubleDictionary("LC " & I + 1 & " NOTATION"), _
                                                          aDoubleDictionary("LC " & I + 1 & " DESCRIPTION"))

                        'Coefficients
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " PSI0"), True, True, 0, True, True, 1, False, aLoadCase.Psi0) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " PSI1"), True, True, 0, True, True, 1, False, aLoadCase.Psi1) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " PSI2"), True, True, 0, True, True, 1, False, aLoadCase.Psi2) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " AXIALFORCE"), False, False, 0, False, False, 0, False, aLoadCase.AxialForce) = 0)

                        'Concentrated loads
                        If lDataIsValid Then
                            aLoadCase.ConcentratedLoads.Clear()
                            ' The count is validated into valDouble, and the loop below converts
                            ' the raw text again with CInt. "LC 1 NBCONCENTRATED" = "0" therefore
                            ' gives no concentrated loads.
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " NBCONCENTRATED"), True, True, 0, False, False, 0, True, valDouble) = 0)

                            If lDataIsValid Then
                                For J = 0 To CInt(aDoubleDictionary("LC " & I + 1 & " NBCONCENTRATED")) - 1
                                    'conditions aux limites
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " X"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " F"), False, False, 0, False, False, 0, False, valDouble) = 0)
                                    If Not lDataIsValid Then Exit For
                                    ' Both values are converted again from the text because
                                    ' valDouble now holds only F. Note the order of arguments:
                                    ' force first, then position.
                                    aLoadCase.ConcentratedLoads.Add(New cls_ConcentratedLoads(RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " F")), _
                                                                                              RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " X"))))
                                    ' Point d'application de la charge, semelle supérieure quand le fichier n'en a pas.
                                    If aDoubleDictionary.ContainsKey("LC " & I + 1 & " CONCENTRATED " & J + 1 & " POINT") AndAlso IsNumeric(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " POINT")) Then aLoadCase.ConcentratedLoads(J).LoadApplicationPoint = CInt(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED " & J + 1 & " POINT"))
                                Next
                            End If
                        End If

                        'Distributed loads
                        If lDataIsValid Then
                            aLoadCase.DistributedLoads.Clear()
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " NBDISTRIBUTED"), True, True, 0, False, False, 0, True, valDouble) = 0)

                            If lDataIsValid Then
                                For J = 0 To CInt(aDoubleDictionary("LC " & I + 1 & " NBDISTRIBUTED")) - 1
                                    'conditions aux limites
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " X1"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " X2"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " Q1"), False, False, 0, False, False, 0, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " Q2"), False, False, 0, False, False, 0, False, valDouble) = 0)
                                    If Not lDataIsValid Then Exit For
                                    ' The constructor takes X1, Q1, X2, Q2 in that order, so the
                                    ' first point and its intensity come before the second.
                                    aLoadCase.DistributedLoads.Add(New cls_DistributedLoads(RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " X1")), _
                                                                                            RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " Q1")), _
                                                                                            RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " X2")), _
                                                                                            RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " Q2"))))
                                    ' Point d'application de la charge, semelle supérieure quand le fichier n'en a pas.
                                    If aDoubleDictionary.ContainsKey("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " POINT") AndAlso IsNumeric(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " POINT")) Then aLoadCase.DistributedLoads(J).LoadApplicationPoint = CInt(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED " & J + 1 & " POINT"))
                                Next
                            End If

                        End If
                        If lDataIsValid Then
                            ' The left end moment is read only for simply supported members. For
                            ' the other support types, EndMoments(0) keeps its value from the new
                            ' cls_LoadCase.
                            If TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " LEFTMOMENT"), False, False, 0, False, False, 0, False, aLoadCase.EndMoments(0)) = 0)
                            End If

                            If lDataIsValid Then
                                ' The right end moment and the surface load are read for every
                                ' support type.
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " RIGHTMOMENT"), False, False, 0, False, False, 0, False, aLoadCase.EndMoments(1)) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " SURFACELOAD"), False, False, 0, False, False, 0, False, aLoadCase.SurfaceLoad) = 0)
                            End If
                        End If
                        ' Loads about z-z are read from VERSIONS(6) onward, for every composite
                        ' element and for steel members bent about both axes. Older and uniaxial
                        ' files leave these lists as the new load case made them.
                        If lDataIsValid AndAlso (ElementType <> Enum_ElementTypes.Steel OrElse BendingAxis = Enum_BendingAxis.BiAxial) AndAlso Version >= VERSIONS(6) Then
                            aLoadCase.ConcentratedLoads_zz.Clear()
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " NBCONCENTRATED_ZZ"), True, True, 0, False, False, 0, True, valDouble) = 0)

                            If lDataIsValid Then
                                For J = 0 To CInt(aDoubleDictionary("LC " & I + 1 & " NBCONCENTRATED_ZZ")) - 1
                                    'conditions aux limites
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " X"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " F"), False, False, 0, False, False, 0, False, valDouble) = 0)
                                    If Not lDataIsValid Then Exit For
                                    aLoadCase.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " F")), _
                                                                                                 RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " X"))))
                                    ' Point d'application de la charge, semelle supérieure quand le fichier n'en a pas.
                                    If aDoubleDictionary.ContainsKey("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " POINT") AndAlso IsNumeric(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " POINT")) Then aLoadCase.ConcentratedLoads_zz(J).LoadApplicationPoint = CInt(aDoubleDictionary("LC " & I + 1 & " CONCENTRATED_ZZ " & J + 1 & " POINT"))
                                Next
                            End If
                        End If

                        'Distributed loads
                        If lDataIsValid AndAlso (ElementType <> Enum_ElementTypes.Steel OrElse BendingAxis = Enum_BendingAxis.BiAxial) AndAlso Version >= VERSIONS(6) Then
                            aLoadCase.DistributedLoads_zz.Clear()
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " NBDISTRIBUTED_ZZ"), True, True, 0, False, False, 0, True, valDouble) = 0)

                            If lDataIsValid Then
                                For J = 0 To CInt(aDoubleDictionary("LC " & I + 1 & " NBDISTRIBUTED_ZZ")) - 1
                                    'conditions aux limites
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " X1"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " X2"), True, True, 0, True, True, Length, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " Q1"), False, False, 0, False, False, 0, False, valDouble) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " Q2"), False, False, 0, False, False, 0, False, valDouble) = 0)
                                    If Not lDataIsValid Then Exit For
                                    aLoadCase.DistributedLoads_zz.Add(New cls_DistributedLoads(RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " X1")), _
                                                                                               RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " Q1")), _
                                                                                               RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " X2")), _
                                                                                               RealNumberFormat(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " Q2"))))
                                    ' Point d'application de la charge, semelle supérieure quand le fichier n'en a pas.
                                    If aDoubleDictionary.ContainsKey("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " POINT") AndAlso IsNumeric(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " POINT")) Then aLoadCase.DistributedLoads_zz(J).LoadApplicationPoint = CInt(aDoubleDictionary("LC " & I + 1 & " DISTRIBUTED_ZZ " & J + 1 & " POINT"))
                                Next
                            End If
                        End If

                        ' Same gate as the z-z loads. The left z-z moment again depends on
                        ' TypeOfSupport, which composite members always have as SimplySupported.
                        If lDataIsValid AndAlso (ElementType <> Enum_ElementTypes.Steel OrElse BendingAxis = Enum_BendingAxis.BiAxial) AndAlso Version >= VERSIONS(6) Then
                            If TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " LEFTMOMENT_ZZ"), False, False, 0, False, False, 0, False, aLoadCase.EndMoments_zz(0)) = 0)
                            End If

                            If lDataIsValid Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " RIGHTMOMENT_ZZ"), False, False, 0, False, False, 0, False, aLoadCase.EndMoments_zz(1)) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("LC " & I + 1 & " SURFACELOAD_ZZ"), False, False, 0, False, False, 0, False, aLoadCase.SurfaceLoad_zz) = 0)
                            End If
                        End If

                        ' The first rejected load case ends the loop before it is added, so no
                        ' partly read case reaches LoadCases.
                        If Not lDataIsValid Then Exit For

                        ' LoadCases receives a new cls_LoadCase built from aLoadCase. The Dim
                        ' above creates a fresh aLoadCase on every pass anyway.
                        LoadCases.Add(New cls_LoadCase(aLoadCase))
                    Next
                End If
            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            If Version >= VERSIONS(6) Then
                ' The fire block exists only from VERSIONS(6) onward. Older files keep the current
                ' Fire settings.
                aDoubleLine = New cls_LinesOfFile(FileName, "#FIRE")
                aDoubleLine.CreationBloc(aDoubleDictionary)
                Try
                    With Fire
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("CALCULATION"), True, True, 0, True, True, 1, True, valDouble) = 0)
                        ' When CALCULATION is 0, only the optional PRODUCTTYPE part further down
                        ' is still read.
                        If lDataIsValid Then .lCalculation = (valDouble = 1)
                        If lDataIsValid AndAlso .lCalculation Then
                            If ElementType = Enum_ElementTypes.PartiallyEncased Then
                                ' METHOD is read only for partially encased elements. Other
                                ' elements keep their current .Method, which the condition further
                                ' down consults only for PartiallyEncased.
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("METHOD"), True, True, 0, True, True, 1, True, .Method) = 0)
                            End If
                            If lDataIsValid Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("OPTIONS"), True, True, 0, True, True, 1, True, .Options) = 0)
                            End If
                            If lDataIsValid AndAlso .Options = Enum_FireDesignOptions.Resistance Then
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("RESISTANCE"), True, True, 0, True, True, 1, True, valDouble) = 0)
                                lDataIsValid = False
                                ' The loop decides this check: RESISTANCE must read "R" followed
                                ' by one of Duration(0) to Duration(6). For example, if
                                ' Duration(2) held 60, the text "R60" would set ind_Resistance =
                                ' 2.
                                For I = 0 To 6
                                    If aDoubleDictionary("RESISTANCE") = "R" & Duration(I) Then
                                        .ind_Resistance = I
                                        lDataIsValid = True
                                        Exit For
                                    End If
                                Next
                            End If
                            If lDataIsValid AndAlso ElementType = Enum_ElementTypes.Steel Then
                                ' Protection, thickness and exposed sides are read for steel
                                ' members only.
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PROTECTION"), True, True, 0, True, True, 2, True, .Protection) = 0)
                                If lDataIsValid AndAlso .Options = Enum_FireDesignOptions.Thickness_Dimensions_Load Then
                                    ' NOTHICKNESS is read only for the Thickness_Dimensions_Load
                                    ' option. When it is 1, no THICKNESS is read.
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NOTHICKNESS"), True, True, 0, True, True, 1, True, NoThickness) = 0)
                                    If lDataIsValid Then .lNotThickness = (NoThickness = 1)
                                    If lDataIsValid AndAlso Not .lNotThickness Then
                                        ' Besides the value itself, ind_Thickness must be above -1
                                        ' once Thickness has been set.
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("THICKNESS"), True, False, 0, False, False, -1, False, .Thickness) = 0 AndAlso _
                                                        .ind_Thickness > -1)

                                    End If
                                End If
                                If lDataIsValid Then
                                    ' EXPOSED SIDES is validated with 3 and 4 as bounds. In the
                                    ' next step, 3 selects ThreeSides and any other accepted value
                                    ' selects FourSides.
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("EXPOSED SIDES"), True, True, 3, True, True, 4, True, valDouble) = 0)
                                End If
                                If lDataIsValid Then
                                    If valDouble = 3 Then
                                        .FireExposure = Enum_FireExposure.ThreeSides
                                    Else
                                        .FireExposure = Enum_FireExposure.FourSides
                                    End If
                                End If
                            End If
                            If lDataIsValid Then
                                ' AndAlso binds tighter than OrElse, so this branch runs for any
                                ' steel member, or for a partially encased element using the
                                ' Simplified method.
                                If ElementType = Enum_ElementTypes.Steel OrElse ElementType = Enum_ElementTypes.PartiallyEncased AndAlso .Method = Enum_FireCalculationMethod.Simplified Then
                                    If lDataIsValid Then
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("POSITION"), True, True, 0, True, True, 2, True, .ElementPosition) = 0)
                                    End If
                                    If lDataIsValid AndAlso .ElementPosition = Enum_ElementPosition.Other Then
                                        ' The fire buckling coefficient is read only when the
                                        ' position is Other, and it is validated with 0 and 2 as
                                        ' bounds.
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("BUCKLINGLENGTH"), True, False, 0, True, True, 2, False, .BucklingLengthCoef) = 0)
                                    End If
                                    If lDataIsValid Then
                                        ' The comparison trims the text and ignores case, so " yes
                                        ' " and "No" are accepted. Any other text rejects the
                                        ' file.
                                        If aDoubleDictionary("RESTRAINTS").Trim.ToUpper = "YES" Then
                                            .lIntermediateRestraints = True
                                        ElseIf aDoubleDictionary("RESTRAINTS").Trim.ToUpper = "NO" Then
                                            .lIntermediateRestraints = False
                                        Else
                                            lDataIsValid = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Produit générique ou commercial, et profilé galvanisé, absents des fichiers
                        ' plus anciens.
                        If lDataIsValid AndAlso aDoubleDictionary.ContainsKey("PRODUCTTYPE") Then
                            ' PRODUCTTYPE and GALVANIZED are optional together. Once PRODUCTTYPE
                            ' is present, GALVANIZED must be present too, or the lookup throws.
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("PRODUCTTYPE"), True, True, 0, True, True, 1, True, .TypeFireProduct) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("GALVANIZED"), True, True, 0, True, True, 1, True, valInteger) = 0)
                            If lDataIsValid Then .lGalvanizedSteelProfile = (valInteger = 1)
                            If lDataIsValid AndAlso .TypeFireProduct = Enum_TypeFireProduct.Commercial Then
                                ' For a commercial product, the three free-text fields are copied
                                ' as written.
                                .CommercialProduct.Name = aDoubleDictionary("COMMERCIAL NAME")
                                .CommercialProduct.Company = aDoubleDictionary("COMMERCIAL COMPANY")
                                .CommercialProduct.CompanyWebsite = aDoubleDictionary("COMMERCIAL WEBSITE")
                            End If
                        End If
                    End With
                Catch ex As Exception
                    lDataIsValid = False
                End Try
            End If
        End If

        ' The generic material data is read only for a VERSIONS(6) or later steel member with fire
        ' calculation on and a Generic product. It runs after #FIRE because it depends on those
        ' settings.
        If lDataIsValid AndAlso Version >= VERSIONS(6) AndAlso Fire.lCalculation AndAlso _
                ElementType = Enum_ElementTypes.Steel AndAlso Fire.TypeFireProduct = Enum_TypeFireProduct.Generic Then

            ' This block uses its own flag, so a bad material does not reject the file: it only
            ' switches the fire calculation off.
            Dim lProtectionMaterial As Boolean = True

            aDoubleLine = New cls_LinesOfFile(FileName, "#PROTECTIONMATERIAL")
            aDoubleLine.CreationBloc(aDoubleDictionary)

            Try
                ' A fresh material object is built on every load, and it is compared later with
                ' the stored materials.
                Fire.GenericMaterial = New cls_GenericMaterial

                With Fire.GenericMaterial
                    .Name = aDoubleDictionary("NAME")

                    ' Each of the three table lengths starts at 2, and the tables are dimensioned
                    ' from these counts just below.
                    lProtectionMaterial = (ValideSaisieTextBox(aDoubleDictionary("EMIN"), True, False, 0, False, False, 0, False, .ThicknessMin) = 0 AndAlso _
                                           ValideSaisieTextBox(aDoubleDictionary("NBCP"), True, True, 2, False, False, 0, True, .nbPointsCP) = 0 AndAlso _
                                           ValideSaisieTextBox(aDoubleDictionary("NBLAMBDA"), True, True, 2, False, False, 0, True, .nbPointsLambda) = 0 AndAlso _
                                           ValideSaisieTextBox(aDoubleDictionary("NBRHO"), True, True, 2, False, False, 0, True, .nbPointsRho) = 0)

                    If lProtectionMaterial Then
                        ' Each table has two rows: row 0 holds the T values and row 1 the VAL
                        ' values. For example, nbPointsCP = 3 gives CP(1, 2), filled from "CP 1
                        ' T", "CP 1 VAL" up to "CP 3 VAL".
                        ReDim .CP(1, .nbPointsCP - 1)

                        For J = 0 To .nbPointsCP - 1
                            lProtectionMaterial = (ValideSaisieTextBox(aDoubleDictionary("CP " & J + 1 & " T"), False, False, 0, False, False, 0, False, .CP(0, J)) = 0 AndAlso _
                                                   ValideSaisieTextBox(aDoubleDictionary("CP " & J + 1 & " VAL"), False, False, 0, False, False, 0, False, .CP(1, J)) = 0)
                            If Not lProtectionMaterial Then
                                Exit For
                            End If
                        Next
                    End If

                    If lProtectionMaterial Then
                        ReDim .Lambda(1, .nbPointsLambda - 1)

                        For J = 0 To .nbPointsLambda - 1
                            lProtectionMaterial = (ValideSaisieTextBox(aDoubleDictionary("LAMBDA " & J + 1 & " T"), False, False, 0, False, False, 0, False, .Lambda(0, J)) = 0 AndAlso _
                                                   ValideSaisieTextBox(aDoubleDictionary("LAMBDA " & J + 1 & " VAL"), False, False, 0, False, False, 0, False, .Lambda(1, J)) = 0)
                            If Not lProtectionMaterial Then
                                Exit For
                            End If
                        Next
                    End If

                    If lProtectionMaterial Then
                        ReDim .Rho(1, .nbPointsRho - 1)

                        For J = 0 To .nbPointsRho - 1
                            lProtectionMaterial = (ValideSaisieTextBox(aDoubleDictionary("RHO " & J + 1 & " T"), False, False, 0, False, False, 0, False, .Rho(0, J)) = 0 AndAlso _
                                                   ValideSaisieTextBox(aDoubleDictionary("RHO " & J + 1 & " VAL"), False, False, 0, False, False, 0, False, .Rho(1, J)) = 0)
                            If Not lProtectionMaterial Then
                                Exit For
                            End If
                        Next
                    End If

                End With

            Catch ex As Exception
                lProtectionMaterial = False
            End Try

            ' The fire calculation is switched off while lDataIsValid is untouched. The file still
            ' loads, and the later material merge is skipped because its condition requires
            ' lCalculation.
            If Not lProtectionMaterial Then
                Fire.lCalculation = False
            End If
        End If

        If lDataIsValid Then
            aDoubleLine = New cls_LinesOfFile(FileName, "#GAMMAFACTORS")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' The five basic partial factors are read for every version, each validated with 1
                ' and 2 as bounds.
                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("GAMMAGSUP"), True, True, 1, True, True, 2, False, Gamma.GammaGSup) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("GAMMAGINF"), True, True, 1, True, True, 2, False, Gamma.GammaGInf) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("GAMMAQ"), True, True, 1, True, True, 2, False, Gamma.GammaQ) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("GAMMAM0"), True, True, 1, True, True, 2, False, Gamma.GammaM0) = 0 AndAlso _
                                ValideSaisieTextBox(aDoubleDictionary("GAMMAM1"), True, True, 1, True, True, 2, False, Gamma.GammaM1) = 0)

                If lDataIsValid Then
                    If Version >= VERSIONS(6) Then
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("GAMMAMFIC"), True, True, 1, True, True, 2, False, Gamma.GammaMfi_concrete) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("GAMMAMFIS"), True, True, 1, True, True, 2, False, Gamma.GammaMfi_steel) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("GAMMAMFIR"), True, True, 1, True, True, 2, False, Gamma.GammaMfi_reinforcingbars) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("GAMMAC"), True, True, 1, True, True, 2, False, Gamma.Gammac) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("GAMMAS"), True, True, 1, True, True, 2, False, Gamma.Gammas) = 0)
                    Else
                        ' Files before VERSIONS(6) get these fixed factors: 1 for the three fire
                        ' factors, 1.5 for Gammac and 1.15 for Gammas.
                        Gamma.GammaMfi_concrete = 1
                        Gamma.GammaMfi_steel = 1
                        Gamma.GammaMfi_reinforcingbars = 1
                        Gamma.Gammac = 1.5
                        Gamma.Gammas = 1.15
                    End If
                End If

            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            aDoubleLine = New cls_LinesOfFile(FileName, "#COMBINATIONS")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' The count is validated first, and the loop converts the raw text again. A count
                ' of 0 leaves CombinaisonsELU empty.
                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBCOMBINATIONULS"), True, True, 0, False, False, 0, True, valDouble) = 0)

                If lDataIsValid Then
                    CombinaisonsELU.Clear()
                    For I = 0 To CInt(aDoubleDictionary("NBCOMBINATIONULS")) - 1
                        Dim aComb As New cls_Combinaison(aDoubleDictionary("ULS " & I + 1 & " NAME"), _
                                                         aDoubleDictionary("ULS " & I + 1 & " DESCRIPTION"))

                        ' TYPEOFG and BASICLOAD exist only in the ULS entries. BASICLOAD is
                        ' validated with nbLoadCases as its upper bound, so it depends on the
                        ' #LOADS block read earlier.
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("ULS " & I + 1 & " TYPEOFG"), True, True, 0, True, True, 2, True, aComb.TypeOfG) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("ULS " & I + 1 & " CHECKED"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("ULS " & I + 1 & " BASICLOAD"), True, True, 0, True, True, nbLoadCases, True, aComb.BasicLiveLoad) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("ULS " & I + 1 & " AUTO"), True, True, 0, True, True, 1, True, valDouble) = 0)
                        If lDataIsValid Then
                            aComb.IsChecked = (CInt(aDoubleDictionary("ULS " & I + 1 & " CHECKED")) = 1)
                            aComb.IsAutoGenerated = (CInt(aDoubleDictionary("ULS " & I + 1 & " AUTO")) = 1)
                            ' SELECTED is optional. Only the exact text "1" gives True. When the
                            ' key is absent, IsSelected keeps the value given by the
                            ' cls_Combinaison constructor.
                            If aDoubleDictionary.ContainsKey("ULS " & I + 1 & " SELECTED") Then aComb.IsSelected = (aDoubleDictionary("ULS " & I + 1 & " SELECTED") = "1")
                            ' One coefficient per load case. For example, with nbLoadCases = 3 the
                            ' keys "ULS 1 COEF 1" to "ULS 1 COEF 3" are read, each validated with
                            ' 0 and 2 as bounds.
                            ReDim aComb.Coefficients(nbLoadCases - 1)
                            For J = 0 To nbLoadCases - 1
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("ULS " & I + 1 & " COEF " & J + 1), True, True, 0, True, True, 2, False, aComb.Coefficients(J)) = 0)
                                If Not lDataIsValid Then Exit For
                            Next
                            ' A combination is added only when all its coefficients were accepted.
                            ' The next line then stops the outer loop on the first bad
                            ' combination.
                            If lDataIsValid Then CombinaisonsELU.Add(aComb)
                        End If
                        If Not lDataIsValid Then Exit For
                    Next
                End If

                If lDataIsValid Then lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBCOMBINATIONSLS"), True, True, 0, False, False, 0, True, valDouble) = 0)

                If lDataIsValid Then
                    CombinaisonsELS.Clear()
                    For I = 0 To CInt(aDoubleDictionary("NBCOMBINATIONSLS")) - 1
                        ' SLS entries follow the ULS pattern but have no TYPEOFG.
                        Dim aComb As New cls_Combinaison(aDoubleDictionary("SLS " & I + 1 & " NAME"), _
                                                         aDoubleDictionary("SLS " & I + 1 & " DESCRIPTION"))

                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("SLS " & I + 1 & " CHECKED"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("SLS " & I + 1 & " BASICLOAD"), True, True, 0, True, True, nbLoadCases, True, aComb.BasicLiveLoad) = 0 AndAlso _
                                        ValideSaisieTextBox(aDoubleDictionary("SLS " & I + 1 & " AUTO"), True, True, 0, True, True, 1, True, valDouble) = 0)
                        If lDataIsValid Then
                            aComb.IsChecked = (CInt(aDoubleDictionary("SLS " & I + 1 & " CHECKED")) = 1)
                            aComb.IsAutoGenerated = (CInt(aDoubleDictionary("SLS " & I + 1 & " AUTO")) = 1)
                            If aDoubleDictionary.ContainsKey("SLS " & I + 1 & " SELECTED") Then aComb.IsSelected = (aDoubleDictionary("SLS " & I + 1 & " SELECTED") = "1")
                            ReDim aComb.Coefficients(nbLoadCases - 1)
                            For J = 0 To nbLoadCases - 1
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("SLS " & I + 1 & " COEF " & J + 1), True, True, 0, True, True, 2, False, aComb.Coefficients(J)) = 0)
                                If Not lDataIsValid Then Exit For
                            Next
                            If lDataIsValid Then CombinaisonsELS.Add(aComb)
                        End If
                        If Not lDataIsValid Then Exit For
                    Next
                End If

                If lDataIsValid Then
                    If Version >= VERSIONS(6) Then
                        ' Fire combinations exist only from VERSIONS(6) onward. Older files keep
                        ' the current CombinaisonsELF.
                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBCOMBINATIONFIRE"), True, True, 0, False, False, 0, True, valDouble) = 0)
                        If lDataIsValid Then
                            CombinaisonsELF.Clear()
                            For I = 0 To CInt(aDoubleDictionary("NBCOMBINATIONFIRE")) - 1
                                Dim aComb As New cls_Combinaison(aDoubleDictionary("FIRE " & I + 1 & " NAME"), _
                                                                 aDoubleDictionary("FIRE " & I + 1 & " DESCRIPTION"))

                                ' Each fire combination also carries a PSI value, validated with 0
                                ' and 2 as bounds, in addition to the SLS fields.
                                lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("FIRE " & I + 1 & " CHECKED"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("FIRE " & I + 1 & " BASICLOAD"), True, True, 0, True, True, nbLoadCases, True, aComb.BasicLiveLoad) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("FIRE " & I + 1 & " AUTO"), True, True, 0, True, True, 1, True, valDouble) = 0 AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("FIRE " & I + 1 & " PSI"), True, True, 0, True, True, 2, True, aComb.FirePsi) = 0)
                                If lDataIsValid Then
                                    aComb.IsChecked = (CInt(aDoubleDictionary("FIRE " & I + 1 & " CHECKED")) = 1)
                                    aComb.IsAutoGenerated = (CInt(aDoubleDictionary("FIRE " & I + 1 & " AUTO")) = 1)
                            If aDoubleDictionary.ContainsKey("FIRE " & I + 1 & " SELECTED") Then aComb.IsSelected = (aDoubleDictionary("FIRE " & I + 1 & " SELECTED") = "1")
                                    ReDim aComb.Coefficients(nbLoadCases - 1)
                                    For J = 0 To nbLoadCases - 1
                                        lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("FIRE " & I + 1 & " COEF " & J + 1), True, True, 0, True, True, 2, False, aComb.Coefficients(J)) = 0)
                                        If Not lDataIsValid Then Exit For
                                    Next
                                    If lDataIsValid Then CombinaisonsELF.Add(aComb)
                                End If
                                If Not lDataIsValid Then Exit For
                            Next
                        End If
                    End If
                End If

            Catch ex As Exception
                lDataIsValid = False
            End Try
        End If

        If lDataIsValid Then
            ' #CALCULATION is read for files up to VERSIONS(3) and for steel members. Composite
            ' members from later versions keep their current SelectedProfiles.
            If Version <= VERSIONS(3) OrElse ElementType = Enum_ElementTypes.Steel Then
                aDoubleLine = New cls_LinesOfFile(FileName, "#CALCULATION")
                aDoubleLine.CreationBloc(aDoubleDictionary)
                Try
                    Dim aSection As New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)

                    ' NBPRS must be a whole number. CInt of the text must equal its real value, so
                    ' "3" passes and "2.5" fails, because CInt gives 2. A non-numeric count also
                    ' rejects the file.
                    If IsNumeric(aDoubleDictionary("NBPRS")) AndAlso CInt(aDoubleDictionary("NBPRS")) = RealNumberFormat(aDoubleDictionary("NBPRS")) Then
                        ' The welded-dimension catalogue is rebuilt here, so for steel members it
                        ' replaces the one built from #PRSCATALOGUE.
                        CataloguePRSDimensions.Clear()
                        For I = 0 To CInt(aDoubleDictionary("NBPRS")) - 1
                            aSection.Gamme = "PRS"
                            aSection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
                            aSection.Etiquette = aDoubleDictionary("PRS " & I + 1 & " LABEL")
                            ' Unlike #PRSCATALOGUE, this block checks the dimensions directly: HT,
                            ' BF, TF and TW must be numeric and above 0, and RC numeric and at
                            ' least 0.
                            If IsNumeric(aDoubleDictionary("PRS " & I + 1 & " HT")) Then
                                aSection.Ht = RealNumberFormat(aDoubleDictionary("PRS " & I + 1 & " HT"))
                                lDataIsValid = (aSection.Ht > 0)
                            Else
                                lDataIsValid = False
                            End If
                            If lDataIsValid AndAlso IsNumeric(aDoubleDictionary("PRS " & I + 1 & " BF")) Then
                                aSection.Bf = RealNumberFormat(aDoubleDictionary("PRS " & I + 1 & " BF"))
                                lDataIsValid = (aSection.Bf > 0)
                            Else
                                lDataIsValid = False
                            End If

                            If lDataIsValid AndAlso IsNumeric(aDoubleDictionary("PRS " & I + 1 & " TF")) Then
                                aSection.Tf = RealNumberFormat(aDoubleDictionary("PRS " & I + 1 & " TF"))
                                lDataIsValid = (aSection.Tf > 0)
                            Else
                                lDataIsValid = False
                            End If

                            If lDataIsValid AndAlso IsNumeric(aDoubleDictionary("PRS " & I + 1 & " TW")) Then
                                aSection.Tw = RealNumberFormat(aDoubleDictionary("PRS " & I + 1 & " TW"))
                                lDataIsValid = (aSection.Tw > 0)
                            Else
                                lDataIsValid = False
                            End If

                            If lDataIsValid AndAlso IsNumeric(aDoubleDictionary("PRS " & I + 1 & " RC")) Then
                                aSection.Rc = RealNumberFormat(aDoubleDictionary("PRS " & I + 1 & " RC"))
                                lDataIsValid = (aSection.Rc >= 0)
                            Else
                                lDataIsValid = False
                            End If
                            ' The same fit check as in #PRSCATALOGUE: the flanges plus the root
                            ' radii must be smaller than the height, and the web plus the root
                            ' radii smaller than the width.
                            lDataIsValid = lDataIsValid AndAlso aSection.Ht > 2 * aSection.Tf + 2 * aSection.Rc AndAlso aSection.Bf > aSection.Tw + 2 * aSection.Rc
                            If Not lDataIsValid Then Exit For
                            ' aSection is reused across passes, so each entry is stored as a new
                            ' cls_Section built from it. A label that is already a key makes Add
                            ' throw into the Catch.
                            CataloguePRSDimensions.Add(aSection.Etiquette, New cls_Section(aSection))
                        Next
                    Else
                        lDataIsValid = False
                    End If

                    If lDataIsValid Then
                        'PROFILESELECTION'
                        SelectedProfiles.Clear()

                        If lDataIsValid Then
                            ' NBSHOWINNDC may be -1 or any index up to NBSELECTED - 1. It is
                            ' validated with NBSELECTED, just read, as its limit.
                            lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("NBSELECTED"), True, True, 0, False, False, 0, True, NBSELECTED) = 0 AndAlso _
                                            ValideSaisieTextBox(aDoubleDictionary("NBSHOWINNDC"), True, True, -1, True, True, NBSELECTED - 1, True, indNDCProfile) = 0)
                        End If

                        'SelectedProfiles:
                        For I = 0 To NBSELECTED - 1
                            ' Each selected profile starts from an empty section, so no dimension of
                            ' the previous one is carried over.
                            aSection = New cls_Section(enu_TypeOfProfile.Rolled_Catalogue)
                            ' Gamme and label are stored first because every lookup branch keys on
                            ' them.
                            aSection.Gamme = aDoubleDictionary("SELECTED " & I + 1 & " GAMME")
                            aSection.Etiquette = aDoubleDictionary("SELECTED " & I + 1 & " LABEL")
                            ' TYPE must be a whole number from 0 to 8, by the same
                            ' CInt-versus-real comparison used for NBPRS.
                            If IsNumeric(aDoubleDictionary("SELECTED " & I + 1 & " TYPE")) AndAlso CInt(aDoubleDictionary("SELECTED " & I + 1 & " TYPE")) = RealNumberFormat(aDoubleDictionary("SELECTED " & I + 1 & " TYPE")) AndAlso CInt(aDoubleDictionary("SELECTED " & I + 1 & " TYPE")) >= 0 AndAlso CInt(aDoubleDictionary("SELECTED " & I + 1 & " TYPE")) <= 8 Then
                                aSection.TypeOfProfile = CInt(aDoubleDictionary("SELECTED " & I + 1 & " TYPE"))
                            Else
                                lDataIsValid = False
                            End If
                            Dim lProfilesInCatalogue As Boolean = False
                            If lDataIsValid Then
                                ' The same catalogue choice as for the composite profile. A welded
                                ' label that is not found marks the profile unresolved instead of
                                ' failing the file.
                                If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK AndAlso aSection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
                                    If CataloguePRSDimensions.ContainsKey(aSection.Etiquette) Then
                                        aSection = New cls_Section(CataloguePRSDimensions(aSection.Etiquette))
                                    Else
                                        lProfilesInCatalogue = True
                                    End If
                                ElseIf GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK AndAlso aSection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue Then
                                    If CataloguePRS.ContainsKey(aSection.Gamme) AndAlso CataloguePRS(aSection.Gamme).PRS.ContainsKey(aSection.Etiquette) Then
                                        aSection.TransfertFromCataloguePRS()
                                    Else
                                        lProfilesInCatalogue = True
                                    End If
                                Else
                                    If Catalogue.ContainsKey(aSection.Gamme) AndAlso Catalogue(aSection.Gamme).ContainsKey(aSection.Etiquette) Then
                                        aSection.TransfertFromCatalogue()
                                    ElseIf Not FindProfile(aDoubleDictionary, "SELECTED " & I + 1, aSection) Then
                                        lProfilesInCatalogue = True
                                    End If
                                End If
                            End If
                            ' Dimension fallback for unknown selected profiles applies only from
                            ' VERSIONS(5) onward and only for ELNEVIK. In every other case the
                            ' label is reported as unrecognised.
                            If lDataIsValid AndAlso Version >= VERSIONS(5) Then
                                ' When the fallback succeeds, the profile is stored under its
                                ' label as Welded_Dimensions. Unlike the composite fallback, Add
                                ' is guarded by ContainsKey, so a repeated label does not throw.
                                If lProfilesInCatalogue AndAlso GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                                    lDataIsValid = (ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " HT"), True, False, 0, False, False, 0, False, aSection.Ht) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " BF"), True, False, 0, False, False, 0, False, aSection.Bf) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " TF"), True, False, 0, False, False, 0, False, aSection.Tf) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " TW"), True, False, 0, False, False, 0, False, aSection.Tw) = 0 AndAlso _
                                                    ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " RC"), True, True, 0, False, False, 0, False, aSection.Rc) = 0)
                                    lDataIsValid = lDataIsValid AndAlso aSection.Ht > 2 * aSection.Tf + 2 * aSection.Rc AndAlso aSection.Bf > aSection.Tw + 2 * aSection.Rc

                                    If lDataIsValid Then
                                        aSection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
                                        If Not CataloguePRSDimensions.ContainsKey(aSection.Etiquette) Then CataloguePRSDimensions.Add(aSection.Etiquette, New cls_Section(aSection))
                                        lProfilesInCatalogue = False
                                    End If
                                End If
                            End If

                            If lDataIsValid Then
                                ' ReadSteel uses the "SELECTED n" prefix. VERIFIED is validated
                                ' with 0 and 2 as bounds.
                                lDataIsValid = (ReadSteel(aDoubleDictionary, "SELECTED " & I + 1, aSection) AndAlso _
                                                ValideSaisieTextBox(aDoubleDictionary("SELECTED " & I + 1 & " VERIFIED"), True, True, 0, True, True, 2, True, aSection.VerifiedState) = 0)
                            End If
                            If Not lDataIsValid Then Exit For
                            ' Resolved profiles go into SelectedProfiles. Unresolved ones only
                            ' have their label noted for the message at the end, so
                            ' SelectedProfiles can end up shorter than NBSELECTED.
                            If Not lProfilesInCatalogue Then
                                SelectedProfiles.Add(New cls_Section(aSection))
                            Else
                                aDoubleProfiles.Add(aSection.Etiquette)
                            End If

                            ' Skipped profiles shift the indexes, so the NDC index is remapped
                            ' when its own pass comes. For example, with three profiles,
                            ' NBSHOWINNDC = 2 and profile 1 unresolved, pass 2 sets it to 1. The
                            ' new value is never above I, so later passes cannot match it again.
                            If indNDCProfile = I Then
                                If Not lProfilesInCatalogue Then
                                    indNDCProfile = SelectedProfiles.Count - 1
                                Else
                                    indNDCProfile = -1
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception
                    lDataIsValid = False
                End Try
            End If
        End If


        ' Emptied before the result is reported. The message blocks below fill new or cleared
        ' dictionaries from the language file.
        aDoubleDictionary.Clear()

        If lDataIsValid Then
            ErrorCode = enu_ErrorCode.NoError
        Else
            ErrorCode = enu_ErrorCode.OtherErrors
        End If

        If Not lDataIsValid Then
            ' On failure without messages, the method returns here. The profile message, the
            ' material merge and InitialiseGraphicalSection are therefore reached only after a
            ' successful load.
            If Not lShowMessages Then Exit Sub

            '#MESSAGEERREURS'
            aDoubleDictionary = New Dictionary(Of String, String)
            aDoubleLine = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            Try
                ' Every path of this Try leaves the method: either with the version message, with
                ' the generic file message, or silently when a message key is missing.
                If Not lVersionFound Then
                    MsgBox(aDoubleDictionary("VERSION"), MsgBoxStyle.Critical, frm_MAIN.Text)
                    Exit Sub
                End If
                MsgBox(aDoubleDictionary("FILE") & " " & FileName, MsgBoxStyle.Critical, frm_MAIN.Text)
                Exit Sub
            Catch ex As Exception
                Exit Sub
            Finally
                aDoubleDictionary.Clear()
            End Try

        End If

        If aDoubleProfiles.Count > 0 Then
            aDoubleDictionary = New Dictionary(Of String, String)
            Dim aMsg1 As String
            aDoubleLine = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            aDoubleLine.CreationBloc(aDoubleDictionary)
            ' English fallbacks, singular or plural to match the count. They are kept if the
            ' language file lacks UNRECOGNIZED or UNRECOGNIZEDS.
            If aDoubleProfiles.Count = 1 Then
                aMsg1 = "Unrecognized profile"
            Else
                aMsg1 = "Unrecognized profiles"
            End If

            Try
                If aDoubleProfiles.Count = 1 Then
                    aMsg1 = aDoubleDictionary("UNRECOGNIZED")
                Else
                    aMsg1 = aDoubleDictionary("UNRECOGNIZEDS")
                End If
            Catch ex As Exception
            Finally
                aDoubleDictionary.Clear()
            End Try

            ' Each label goes on its own line after the heading. For example, two labels give
            ' "Unrecognized profiles :", then " A", then " B".
            aMsg1 += " :" & vbCrLf
            For I = 0 To aDoubleProfiles.Count - 1
                aMsg1 += " " & aDoubleProfiles(I) & vbCrLf
            Next
            If lShowMessages Then MsgBox(aMsg1, MsgBoxStyle.Information, InformationMEMBER.SoftwareName)

        End If
        ' The same conditions as for reading #PROTECTIONMATERIAL. The check on lCalculation also
        ' leaves out a material that failed to load, because lCalculation was switched off in that
        ' case.
        If Fire.lCalculation AndAlso ElementType = Enum_ElementTypes.Steel AndAlso Version >= VERSIONS(6) AndAlso Fire.TypeFireProduct = Enum_TypeFireProduct.Generic Then
            Dim lBool As Boolean = False
            ' Materials are kept in one list per protection type. Only the list for
            ' Fire.Protection is searched with IsTheSame.
            For Each M As cls_GenericMaterial In ProtectionMaterials(Fire.Protection)
                If M.IsTheSame(Fire.GenericMaterial) Then
                    lBool = True
                    Exit For
                End If
            Next

            If Not lBool Then
                ' A material with no match is added as a new cls_GenericMaterial and saved with
                ' SaveProtectionMaterials, even when lShowMessages is False. Only the notice
                ' depends on lShowMessages.
                ProtectionMaterials(Fire.Protection).Add(New cls_GenericMaterial(Fire.GenericMaterial))

                aDoubleLine = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMPROTECTIONMATERIALS")
                aDoubleLine.CreationBloc(aDoubleDictionary)

                Dim aMsg As String = "A new protection material is detected and added in the database of protection materials"

                Try
                    aMsg = aDoubleDictionary("MATERIALADDED")
                Catch ex As Exception
                    ' On a missing MATERIALADDED key, the English default text is kept.
                    aDoubleDictionary.Clear()
                End Try

                If lShowMessages Then MsgBox(aMsg, MsgBoxStyle.Information, InformationMEMBER.SoftwareName)

                SaveProtectionMaterials()
            End If
        End If

        ' Section de dessin de la barre, dont se sert aussi l'analyse selon z-z (modes batch compris)
        InitialiseGraphicalSection()

    End Sub


End Class
