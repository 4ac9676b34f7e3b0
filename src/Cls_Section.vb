Imports Elnevik_LTBN_A3C
Imports Elnevik_Analys2D_A3C

''' <summary>
''' Holds one steel cross-section from a family chosen by TypeOfProfile. I-shapes, rolled or welded,
''' read Ht, Bf, Tf, Tw and Rc. Circular tubes read Dext and t. Square and rectangular tubes read B,
''' H, t, Rint and Rext. Every property method switches on TypeOfProfile and ignores the fields of
''' the other families, so the type and the filled fields must agree. The plastic routines pair a
''' neutral-axis finder with a moment routine, and the effective-property routines build on
''' EffectiveWeb and EffectiveFlange.
''' </summary>
Public Class cls_Section

    ''' <summary>
    ''' Range key. With Etiquette it indexes Catalogue or CataloguePRS in the transfer methods.
    ''' IsColdFormedHS reads its last character, and the circular-tube drawing prints it before the
    ''' designation.
    ''' </summary>
    Public Gamme As String
    ''' <summary>
    ''' Designation within the range. It is the second lookup key and is printed as the section
    ''' label on the drawings.
    ''' </summary>
    Public Etiquette As String


    ''' <summary>
    ''' I-section depth, flange width and thicknesses. Both flanges share Bf and Tf, so every
    ''' formula treats the shape as doubly symmetric and zG is Ht / 2.
    ''' </summary>
    Public Ht As Double 'Profilé roulé ou soudé
    Public Bf As Double
    Public Tf As Double
    Public Tw As Double

    ''' <summary>
    ''' Corner radius of an I-section. Rolled types use it as given, and R() multiplies it by √2 for
    ''' every other type. Area, Iyy, Izz and the neutral-axis routines count fillet material for
    ''' rolled types only.
    ''' </summary>
    Public Rc As Double 'Creux ou soudure

    ''' <summary>
    ''' Wall thickness shared by the three tube families. Tparoi and LimiteFy use it as the
    ''' governing thickness for them.
    ''' </summary>
    Public t As Double 'Profilé creux

    ''' <summary>
    ''' Outside diameter of a circular tube. The bore is always derived as Dext - 2t, and CheckCHS
    ''' requires Dext &gt; 2t.
    ''' </summary>
    Public Dext As Double 'CHS
    ''' <summary>
    ''' Outside width of a square or rectangular tube. For square types H_HS returns B, so H may
    ''' stay at 0 there.
    ''' </summary>
    Public B As Double 'SHS / RHS
    ''' <summary>
    ''' Outer corner radius. Areas, inertias and plastic sums subtract corner material proportional
    ''' to Rext², and the drawing rounds the outer corners with it.
    ''' </summary>
    Public Rext As Double 'SHS / R
    ''' <summary>
    ''' Inner corner radius. CheckSHS and CheckRHS require B &gt; 2(t + Rint), and the inner contour
    ''' of the drawing is rounded with it.
    ''' </summary>
    Public Rint As Double
    ''' <summary>
    ''' Outside depth of a rectangular tube. Most methods reach it through H_HS, but the rectangular
    ''' helpers hgy_RHS, hxiy_RHS, Iy_RHS, Wely_RHS, Wply_RHS, h_RHS, Ah_RHS and the rectangular
    ''' dimensioning read H directly.
    ''' </summary>
    Public H As Double 'RHS


    ''' <summary>
    ''' Checking status of the section, starting as not verified. The copy constructor carries it
    ''' over.
    ''' </summary>
    Public VerifiedState As Enum_VerifiedState = Enum_VerifiedState.NoVerified


    ''' <summary>
    ''' Family and source of the section; it picks which fields every method reads. A value missing
    ''' from a Select leaves a function at its default, 0 or False. The transfer methods overwrite
    ''' it with the type of the catalogue they load from.
    ''' </summary>
    Public TypeOfProfile As enu_TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions

    Public lSoftCompatible As Boolean = True


    ''' <summary>
    ''' Steel of the section. Constructors fill its grade list for I-profiles or for hollow sections
    ''' according to the type. LimiteFy asks it for the yield strength at a plate thickness, and the
    ''' comparison and drawing code read Nuance, Qualite, Reduction, lUser and FyImpose.
    ''' </summary>
    Public AcierNew As New Cls_SteelNew

    ''' <summary>
    ''' Acier de l'ancienne liste des nuances, lu par les fenêtres frm_Section et frm_Calculation :
    ''' série HISTAR (indHI = 1), acier HISTAR, nuance.
    ''' </summary>
    Public indHI As Int32
    Public IsHiStar As Boolean = False
    Public indNuance As enu_SteelGrade = enu_SteelGrade.S235

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Grade, quality and reduction names with an availability flag. These are the same terms the
    ''' comparison methods read from AcierNew.
    ''' </summary>
    Structure strucAcierLocal
        Public Nuance As String
        Public Qualite As String
        Public Reduc As String
        Public lAvailable As Boolean
    End Structure

    ''' <summary>
    ''' Empty section of the given type. I-section types load the steel list for profiles, and every
    ''' other type loads the hollow-section list. The transfer methods may later change
    ''' TypeOfProfile without reloading the steel, so the type given here should belong to the same
    ''' group as the profile loaded afterwards.
    ''' </summary>
    Public Sub New(ByVal MyType As enu_TypeOfProfile)

        TypeOfProfile = MyType

        Select Case MyType
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                AcierNew.InitialiseSteel_Profiles()
            Case Else
                AcierNew.InitialiseSteel_HollowSections()
        End Select

    End Sub

    'Profilé Welded à partir du catalogue
    Public Sub New(ByVal MyType As enu_TypeOfProfile, ByVal Gamme As String, ByVal Etiquette As String, ByVal Ht As Double, ByVal Bf As Double, ByVal Tf As Double, ByVal Tw As Double, ByVal Rc As Double)

        ' I-section constructor. It stores the dimensions and type as given, without validation;
        ' CheckPRS can reject a flange or depth too small for the corner radius.
        Me.Gamme = Gamme
        Me.Etiquette = Etiquette
        Me.Ht = Ht
        Me.Bf = Bf
        Me.Tf = Tf
        Me.Tw = Tw
        Me.Rc = Rc

        ' The caller's type decides whether the fillet terms apply, since this one signature
        ' serves rolled and welded shapes. The profile steel list is loaded either way.
        TypeOfProfile = MyType

        AcierNew.InitialiseSteel_Profiles()

    End Sub

    ''' <summary>
    ''' Circular-tube constructor. Only Dext and t are set, so B, H and the radii stay 0 and the
    ''' type passed should be a CHS one.
    ''' </summary>
    Public Sub New(ByVal MyType As enu_TypeOfProfile, ByVal Gamme As String, ByVal Etiquette As String, ByVal Dext As Double, ByVal t As Double)

        Me.Gamme = Gamme
        Me.Etiquette = Etiquette
        Me.Dext = Dext
        Me.t = t

        TypeOfProfile = MyType

        AcierNew.InitialiseSteel_HollowSections()


    End Sub


    ''' <summary>
    ''' Square-tube constructor. H is not set, because H_HS returns B for square types.
    ''' </summary>
    Public Sub New(ByVal MyType As enu_TypeOfProfile, ByVal Gamme As String, ByVal Etiquette As String, ByVal b As Double, ByVal t As Double, ByVal rint As Double, ByVal rext As Double)

        Me.Gamme = Gamme
        Me.Etiquette = Etiquette
        Me.B = b
        Me.t = t
        Me.Rint = rint
        Me.Rext = rext

        TypeOfProfile = MyType

        AcierNew.InitialiseSteel_HollowSections()

    End Sub

    ''' <summary>
    ''' Rectangular-tube constructor. H is stored alongside B, and the trailing Boolean gives this
    ''' overload a signature distinct from the square-tube one.
    ''' </summary>
    Public Sub New(ByVal MyType As enu_TypeOfProfile, ByVal Gamme As String, ByVal Etiquette As String, ByVal h As Double, ByVal b As Double, ByVal t As Double, ByVal rint As Double, ByVal rext As Double, ByVal lRHS As Boolean)

        Me.Gamme = Gamme
        Me.Etiquette = Etiquette
        Me.B = b
        Me.H = h
        Me.t = t
        Me.Rint = rint
        Me.Rext = rext

        TypeOfProfile = MyType

        AcierNew.InitialiseSteel_HollowSections()

    End Sub

    'copy a section
    Public Sub New(ByVal MySection As cls_Section)

        ' Copies the fields of every family, whatever the type. The copy therefore compares equal
        ' to the source in IsTheSameGeometrySection, and also in IsTheSameSection when the steel
        ' matches.
        Bf = MySection.Bf
        Tf = MySection.Tf
        Ht = MySection.Ht
        Tw = MySection.Tw
        Rc = MySection.Rc
        Etiquette = MySection.Etiquette
        Gamme = MySection.Gamme

        t = MySection.t
        Dext = MySection.Dext
        B = MySection.B
        H = MySection.H
        Rext = MySection.Rext
        Rint = MySection.Rint

        VerifiedState = MySection.VerifiedState

        TypeOfProfile = MySection.TypeOfProfile

        indHI = MySection.indHI
        IsHiStar = MySection.IsHiStar
        indNuance = MySection.indNuance

        lSoftCompatible = MySection.lSoftCompatible

        ' The steel becomes a new Cls_SteelNew built from the source's steel, not the source's own
        ' object.
        AcierNew = New Cls_SteelNew(MySection.AcierNew)


        ' Array.Clone gives the copy its own Short arrays, so changing an index on one section
        ' leaves the other unchanged. An array that is Nothing on the source stays Nothing on the
        ' copy.
        If Not MySection.IDelivery Is Nothing Then
            ReDim IDelivery(MySection.IDelivery.GetUpperBound(0))
            IDelivery = MySection.IDelivery.Clone
        End If

        If Not MySection.IStandard Is Nothing Then
            ReDim IStandard(MySection.IStandard.GetUpperBound(0))
            IStandard = MySection.IStandard.Clone
        End If

    End Sub

    ''' <summary>
    ''' Short index arrays kept with the section. The catalogue transfers fill IStandard from the
    ''' Integer list returned by the lookup, and the copy constructor clones both arrays.
    ''' </summary>
    Public IDelivery() As Short
    Public IStandard() As Short

    ''' <summary>
    ''' Returns True when the other section has the same steel and every dimension of this section's
    ''' family agrees within 0.00001. A user steel (lUser) is matched on its imposed yield strength
    ''' through IsEqual; a listed steel is matched on its grade, quality and reduction names. Only
    ''' this object's TypeOfProfile picks the fields, so a rolled and a welded section with equal
    ''' dimensions and steel compare equal. A type missing from the Select returns False.
    ''' </summary>
    Public Function IsTheSameSection(ByVal MySection As cls_Section) As Boolean

        ' Differing lUser flags end the test at once, so a user steel never matches a listed one,
        ' even with the same yield strength.
        If AcierNew.lUser <> MySection.AcierNew.lUser Then
            Return False
        End If

        If AcierNew.lUser = True Then
            Select Case TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                    ' Each dimension must differ by less than 0.00001. Tf = 10 matches 10.000005
                    ' but not 10.0001. The repeated lUser test inside the condition is already
                    ' known to be true here.
                    If Not (AcierNew.lUser = MySection.AcierNew.lUser AndAlso IsEqual(AcierNew.FyImpose, MySection.AcierNew.FyImpose) AndAlso Math.Abs(Bf - MySection.Bf) < 0.00001 AndAlso Math.Abs(Tf - MySection.Tf) < 0.00001 AndAlso _
                                     Math.Abs(Ht - MySection.Ht) < 0.00001 AndAlso Math.Abs(Tw - MySection.Tw) < 0.00001 AndAlso _
                                     Math.Abs(Rc - MySection.Rc) < 0.00001) Then

                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                    If Not (AcierNew.lUser = MySection.AcierNew.lUser AndAlso IsEqual(AcierNew.FyImpose, MySection.AcierNew.FyImpose) AndAlso Math.Abs(Dext - MySection.Dext) < 0.00001 AndAlso _
                     Math.Abs(t - MySection.t) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                    If Not (AcierNew.lUser = MySection.AcierNew.lUser AndAlso IsEqual(AcierNew.FyImpose, MySection.AcierNew.FyImpose) AndAlso Math.Abs(B - MySection.B) < 0.00001 AndAlso _
                     Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                    If Not (AcierNew.lUser = MySection.AcierNew.lUser AndAlso IsEqual(AcierNew.FyImpose, MySection.AcierNew.FyImpose) AndAlso Math.Abs(H - MySection.H) < 0.00001 AndAlso Math.Abs(B - MySection.B) < 0.00001 AndAlso _
                     Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

        Else

            Select Case TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                    ' Listed steel: the three names must be equal strings, in addition to the
                    ' dimensions matching.
                    If Not (AcierNew.Nuance = MySection.AcierNew.Nuance AndAlso AcierNew.Qualite = MySection.AcierNew.Qualite AndAlso AcierNew.Reduction = MySection.AcierNew.Reduction AndAlso Math.Abs(Bf - MySection.Bf) < 0.00001 AndAlso Math.Abs(Tf - MySection.Tf) < 0.00001 AndAlso _
                    Math.Abs(Ht - MySection.Ht) < 0.00001 AndAlso Math.Abs(Tw - MySection.Tw) < 0.00001 AndAlso _
                    Math.Abs(Rc - MySection.Rc) < 0.00001) Then

                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                    If Not (AcierNew.Nuance = MySection.AcierNew.Nuance AndAlso AcierNew.Qualite = MySection.AcierNew.Qualite AndAlso AcierNew.Reduction = MySection.AcierNew.Reduction AndAlso Math.Abs(Dext - MySection.Dext) < 0.00001 AndAlso _
                     Math.Abs(t - MySection.t) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                    If Not (AcierNew.Nuance = MySection.AcierNew.Nuance AndAlso AcierNew.Qualite = MySection.AcierNew.Qualite AndAlso AcierNew.Reduction = MySection.AcierNew.Reduction AndAlso Math.Abs(B - MySection.B) < 0.00001 AndAlso _
                     Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If

                Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                    If Not (AcierNew.Nuance = MySection.AcierNew.Nuance AndAlso AcierNew.Qualite = MySection.AcierNew.Qualite AndAlso AcierNew.Reduction = MySection.AcierNew.Reduction AndAlso Math.Abs(H - MySection.H) < 0.00001 AndAlso Math.Abs(B - MySection.B) < 0.00001 AndAlso _
                    Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

        End If
    End Function

    ''' <summary>
    ''' Dimension-only version of IsTheSameSection: the steel is ignored. It uses the same 0.00001
    ''' tolerance and the same family choice from this section's TypeOfProfile, and unlisted types
    ''' return False.
    ''' </summary>
    Public Function IsTheSameGeometrySection(ByVal MySection As cls_Section) As Boolean

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                If Not (Math.Abs(Bf - MySection.Bf) < 0.00001 AndAlso Math.Abs(Tf - MySection.Tf) < 0.00001 AndAlso _
                Math.Abs(Ht - MySection.Ht) < 0.00001 AndAlso Math.Abs(Tw - MySection.Tw) < 0.00001 AndAlso _
                Math.Abs(Rc - MySection.Rc) < 0.00001) Then

                    Return False
                Else
                    Return True
                End If

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                If Not (Math.Abs(Dext - MySection.Dext) < 0.00001 AndAlso Math.Abs(t - MySection.t) < 0.00001) Then
                    Return False
                Else
                    Return True
                End If

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                If Not (Math.Abs(B - MySection.B) < 0.00001 AndAlso Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                    Return False
                Else
                    Return True
                End If

            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                If Not (Math.Abs(H - MySection.H) < 0.00001 AndAlso Math.Abs(B - MySection.B) < 0.00001 AndAlso Math.Abs(t - MySection.t) < 0.00001 AndAlso Math.Abs(Rint - MySection.Rint) < 0.00001 AndAlso Math.Abs(Rext - MySection.Rext) < 0.00001) Then
                    Return False
                Else
                    Return True
                End If
        End Select

    End Function

    ''' <summary>
    ''' Loads a rolled profile by range and name from FileMEMBER.SectionsNew. The lookup writes into
    ''' local variables. The fields, IStandard and TypeOfProfile change only when lOK comes back
    ''' True, so a failed lookup leaves the section as it was.
    ''' </summary>
    Public Sub TransfertFromNewBase(ByVal Gamme As String, ByVal Profile As String, ByRef lOK As Boolean)

        Dim Ht As Double, Bf As Double, Tf As Double, Tw As Double, Rc As Double
        Dim IStandard() As Integer = Nothing
        RecupereProfileNewBase(FileMEMBER.SectionsNew, Gamme, Profile, lOK, Ht, Bf, Tf, Tw, Rc, IStandard)

        If lOK = True Then
            Me.Ht = Ht
            Me.Bf = Bf
            Me.Tf = Tf
            Me.Tw = Tw
            Me.Rc = Rc
            ' IStandard arrives as Integer and is narrowed element by element; CShort raises an
            ' overflow for values outside the Short range. An empty result (upper bound -1) keeps
            ' the previous IStandard.
            Dim nUpper As Integer = IStandard.GetUpperBound(0)
            If nUpper >= 0 Then
                ReDim Me.IStandard(nUpper)
                For i As Integer = 0 To nUpper
                    Me.IStandard(i) = CShort(IStandard(i))
                Next
            End If
            ' The type becomes rolled whatever it was before. This turns on the fillet terms in
            ' Area, Iyy, Izz and the neutral-axis routines, and the steel list is not reloaded.
            TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue
        End If

    End Sub

    ''' <summary>
    ''' Copies the catalogue entry keyed by Gamme and Etiquette into the I-section fields and marks
    ''' the section rolled. There is no success flag, so both keys must be present in Catalogue
    ''' before calling.
    ''' </summary>
    Public Sub TransfertFromCatalogue()

        Dim strG As String = Gamme

        ' HE and HL ranges may be stored together under the key HE+HL. The combined key is used
        ' only when the range's own key is absent, so a separate entry takes precedence.
        If Gamme = "HE" AndAlso Not Catalogue.ContainsKey("HE") Then
            strG = "HE+HL"
        ElseIf Gamme = "HL" AndAlso Not Catalogue.ContainsKey("HL") Then
            strG = "HE+HL"
        End If


        Ht = Catalogue(strG)(Etiquette).Ht
        Bf = Catalogue(strG)(Etiquette).Bf
        Tf = Catalogue(strG)(Etiquette).Tf
        Tw = Catalogue(strG)(Etiquette).Tw
        Rc = Catalogue(strG)(Etiquette).Rc
        TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue

    End Sub

    ''' <summary>
    ''' Welded counterpart reading CataloguePRS. Marking the type welded makes R() return Rc·√2 and
    ''' removes the fillet area from Area, Iyy and Izz.
    ''' </summary>
    Public Sub TransfertFromCataloguePRS()

        Ht = CataloguePRS(Gamme).PRS(Etiquette).Ht
        Bf = CataloguePRS(Gamme).PRS(Etiquette).Bf
        Tf = CataloguePRS(Gamme).PRS(Etiquette).Tf
        Tw = CataloguePRS(Gamme).PRS(Etiquette).Tw
        Rc = CataloguePRS(Gamme).PRS(Etiquette).Rc
        TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue

    End Sub

    ''' <summary>
    ''' Loads a circular tube through RecupereCHS. Dext, t, IStandard and the type change only on
    ''' success.
    ''' </summary>
    Public Sub TransfertFromCatalogueCHS(ByVal Gamme As String, ByVal Profile As String, ByRef lOK As Boolean)

        Dim Dext As Double, t As Double
        Dim IStandard() As Integer = Nothing
        RecupereCHS(Gamme, Profile, lOK, Dext, t, IStandard)

        If lOK = True Then
            Me.Dext = Dext
            Me.t = t
            Dim nUpper As Integer = IStandard.GetUpperBound(0)
            If nUpper >= 0 Then
                ReDim Me.IStandard(nUpper)
                For i As Integer = 0 To nUpper
                    Me.IStandard(i) = CShort(IStandard(i))
                Next
            End If
            TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue
        End If

    End Sub

    ''' <summary>
    ''' RecupereSHS hands back the side length in the local named Dext, and that value is stored as
    ''' B. H is left as it was, since square types read B through H_HS.
    ''' </summary>
    Public Sub TransfertFromCatalogueSHS(ByVal Gamme As String, ByVal Profile As String, ByRef lOK As Boolean)

        Dim Dext As Double, Rext As Double, t As Double, Rint As Double
        Dim IStandard() As Integer = Nothing
        RecupereSHS(Gamme, Profile, lOK, Dext, t, Rint, Rext, IStandard)

        If lOK = True Then
            Me.B = Dext
            Me.t = t
            Me.Rint = Rint
            Me.Rext = Rext
            Dim nUpper As Integer = IStandard.GetUpperBound(0)
            If nUpper >= 0 Then
                ReDim Me.IStandard(nUpper)
                For i As Integer = 0 To nUpper
                    Me.IStandard(i) = CShort(IStandard(i))
                Next
            End If
            TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue
        End If

    End Sub

    ''' <summary>
    ''' RecupereRHS takes width then depth (B, H), while the rectangular constructor takes depth
    ''' first (h, b). The fields end up the same, but the two argument orders differ.
    ''' </summary>
    Public Sub TransfertFromCatalogueRHS(ByVal Gamme As String, ByVal Profile As String, ByRef lOK As Boolean)

        Dim H As Double, B As Double, Rext As Double, t As Double, Rint As Double
        Dim IStandard() As Integer = Nothing
        RecupereRHS(Gamme, Profile, lOK, B, H, t, Rint, Rext, IStandard)

        If lOK = True Then
            Me.B = B
            Me.H = H
            Me.t = t
            Me.Rint = Rint
            Me.Rext = Rext
            Dim nUpper As Integer = IStandard.GetUpperBound(0)
            If nUpper >= 0 Then
                ReDim Me.IStandard(nUpper)
                For i As Integer = 0 To nUpper
                    Me.IStandard(i) = CShort(IStandard(i))
                Next
            End If
            TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue
        End If

    End Sub

    ''' <summary>
    ''' Full outside depth: Ht for I-sections, Dext for circular tubes and H_HS for square or
    ''' rectangular tubes. An unlisted type returns 0.
    ''' </summary>
    Public Function Htotal() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Ht
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Dext
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue
                Return H_HS()
            Case enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return H_HS()
        End Select
    End Function

    ''' <summary>
    ''' Governing plate thickness: Tf for I-sections and t for every other type.
    ''' </summary>
    Public Function Tparoi() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Tf
            Case Else
                Return t
        End Select

    End Function

    ''' <summary>
    ''' Centroid height above the bottom fibre. Every family here is doubly symmetric, so it is half
    ''' the depth. ModuleEfficace_yy multiplies it by Area to start its first-moment sum about the
    ''' bottom fibre.
    ''' </summary>
    Public Function zG() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Ht / 2
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Dext / 2
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return H_HS() / 2
        End Select

    End Function

    ''' <summary>
    ''' Clear web depth between the flanges, e.g. 400 - 2·10 = 380. Tube types are not listed, so
    ''' they get 0.
    ''' </summary>
    Public Function Hw() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Ht - 2 * Tf
        End Select

    End Function

    ''' <summary>
    ''' For I-sections: two flanges, the web between them and, for rolled types only, a fillet area
    ''' proportional to Rc². Example, welded 400×200×10×8: 4000 + 380·8 = 7040. The rolled version
    ''' with Rc = 18 adds about 278.1, giving 7318.1. Tubes delegate to their private helpers by
    ''' family.
    ''' </summary>
    Public Function Area() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Dim Ac As Double = 0
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then Ac = Rc ^ 2 * 0.8584073464102069
                Return 2 * Bf * Tf + Ac + (Ht - 2 * Tf) * Tw
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return A_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return A_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return A_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Shear area parallel to the flanges. For I-sections it is the two flanges, 2·Bf·Tf, which is
    ''' 4000 in the example. Tubes use their helpers, and the square tube takes half its area in
    ''' either direction.
    ''' </summary>
    Public Function Avy() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return 2 * Bf * Tf
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Av_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Av_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Avy_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Shear area parallel to the web. eta scales the clear web area Hw·Tw, and rolled sections
    ''' keep the larger of that and A - 2·Bf·Tf + Tf·(Tw + 2·Rc). Example, rolled 400×200×10×8, Rc
    ''' 18, eta 1.2: 7318.1 - 4000 + 440 = 3758.1 against 1.2·380·8 = 3648, so the result is 3758.1.
    ''' Welded sections return the eta value alone.
    ''' </summary>
    Public Function Avz(ByVal eta As Double) As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Dim Val1 As Double = eta * Hw() * Tw
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Val1 = Math.Max(Area() - 2 * Bf * Tf + Tf * (Tw + 2 * Rc), Val1)
                End If

                Return Val1
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Av_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Av_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Avz_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Strong-axis second moment about the centroid, a parallel-axis sum over three parts. The
    ''' parts are both flanges at (Ht - Tf)/2, the fillets (rolled only) just inside the flanges,
    ''' and the web on the axis; slot 1 keeps its zero defaults for welded types. Example, welded
    ''' 400×200×10×8: the flanges give 33,333 + 4000·195² = 152,133,333 and the web gives 380³·8/12
    ''' = 36,581,333, about 1.887e8 in total.
    ''' </summary>
    Public Function Iyy() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Dim Ai(2), Ii(2) As Double
                Dim zGi(2) As Double

                Ai(0) = 2 * Bf * Tf
                zGi(0) = (Ht - Tf) / 2
                Ii(0) = 2 * Bf * (Tf ^ 3) / 12

                ' Fillet slot: its area scales with Rc², its own inertia with Rc⁴, and its
                ' centroid sits a fixed fraction of Rc below the underside of the flange.
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Ai(1) = 0.8584073464102069 * Rc ^ 2
                    zGi(1) = Ht / 2 - Tf - 0.22336793894575213 * Rc
                    Ii(1) = 0.0302 * Rc ^ 4
                End If

                Ai(2) = (Ht - 2 * Tf) * Tw
                zGi(2) = 0
                Ii(2) = (Ht - 2 * Tf) ^ 3 * Tw / 12

                Dim MyIyy As Double = 0
                For I As Integer = 0 To 2
                    MyIyy += Ii(I) + Ai(I) * zGi(I) ^ 2
                Next

                Return MyIyy

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return I_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return I_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Iy_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Weak-axis second moment. Flanges and web are centred on the axis; only the rolled fillets
    ''' sit off it, at Tw/2 plus a fixed fraction of Rc. Example, welded 400×200×10×8: 2·10·200³/12
    ''' = 13,333,333 plus 380·8³/12 = 16,213, about 1.335e7.
    ''' </summary>
    Public Function Izz() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Dim Ai(2), Ii(2) As Double
                Dim zGi(2) As Double

                Ai(0) = 2 * Bf * Tf
                zGi(0) = 0
                Ii(0) = 2 * Tf * (Bf ^ 3) / 12

                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Ai(1) = 0.8584073464102069 * Rc ^ 2
                    zGi(1) = Tw / 2 + 0.22336793894575213 * Rc
                    Ii(1) = 0.0302 * Rc ^ 4
                End If

                Ai(2) = (Ht - 2 * Tf) * Tw
                zGi(2) = 0
                Ii(2) = (Ht - 2 * Tf) * (Tw ^ 3) / 12

                Dim MyIzz As Double = 0
                For I As Integer = 0 To 2
                    MyIzz += Ii(I) + Ai(I) * zGi(I) ^ 2
                Next

                Return MyIzz

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return I_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return I_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Iz_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Elastic modulus at the extreme fibre, Iyy over half the depth. For the example this is
    ''' 1.887e8 / 200 ≈ 943,600.
    ''' </summary>
    Public Function Wely() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return 2 * Iyy() / Ht
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Wel_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Wel_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Wely_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Weak-axis elastic modulus over half the flange width. For the example this is 1.335e7 / 100
    ''' ≈ 133,500.
    ''' </summary>
    Public Function Welz() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return 2 * Izz() / Bf
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Wel_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Wel_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Welz_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Plastic modulus written as a web of full depth plus the two flange outstands Bf - Tw at
    ''' lever Ht - Tf. Example 400×200×10×8: 8·400²/4 + 10·192·390 = 320,000 + 748,800 = 1,068,800.
    ''' This is the value CalculMply returns for NEd = 0 and unit yield strength. Rolled sections
    ''' add the fillet correction Mac.
    ''' </summary>
    Public Function Wply() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Dim Mac As Double = 0
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Mac = 0.8584073464102069 * Rc ^ 2 / 2 * (Ht - 2 * Tf) - 0.5752220392306207 * Rc ^ 3 / 3
                End If
                Return Tw * (Ht ^ 2) / 4 + Tf * (Bf - Tw) * (Ht - Tf) + Mac

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Wpl_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Wpl_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Wply_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Weak-axis plastic modulus: flanges Tf·Bf²/2 plus web (Tw²/4)(Ht - 2Tf). For the example,
    ''' 200,000 + 6,080 = 206,080, matching CalculMplz at NEd = 0 and unit yield strength. Rolled
    ''' sections add a fillet correction.
    ''' </summary>
    Public Function Wplz() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Dim Mac As Double = 0
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Mac = 0.8584073464102069 * Rc ^ 2 * (Tw / 2 + Rc) - 2 * Rc ^ 3 / 3
                End If
                Return Tf * (Bf ^ 2) / 2 + (Tw ^ 2) / 4 * (Ht - 2 * Tf) + Mac

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return Wpl_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return Wpl_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return Wplz_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Torsion constant built from thin-plate terms. The two flanges give 2/3·Bf·Tf³, reduced by
    ''' the 0.63·Tf/Bf end factor, and the web gives 1/3·Tw³·(Ht - 2Tf). Rolled types add a junction
    ''' term Ait built from Tw/Tf, Rc/Tf and a fourth-power group. Example, welded 400×200×10×8:
    ''' 133,333·0.9685 ≈ 129,133 plus 64,853, about 193,990.
    ''' </summary>
    Public Function It() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Dim Ait As Double = 0
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                    Ait = 2 * Tw / Tf * (0.1 * Rc / Tf + 0.15) * (((Tf + Rc) ^ 2 + Tw * (Rc + Tw / 4)) / (2 * Rc + Tf)) ^ 4
                End If

                Return 2 / 3 * Bf * (Tf ^ 3) * (1 - 0.63 * Tf / Bf * (1 - Tf ^ 4 / 12 / Bf ^ 4)) + 1 / 3 * Tw ^ 3 * (Ht - 2 * Tf) + Ait

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return It_CHS()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return It_SHS()
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                Return It_RHS()
        End Select

    End Function

    ''' <summary>
    ''' Warping constant. For I-sections it is a quarter of the flanges' weak-axis inertia times the
    ''' squared distance between flange centres: 0.25·13,333,333·390² ≈ 5.07e11 for the example.
    ''' Circular tubes give 0. Square and rectangular tubes share a closed form whose factor 1 -
    ''' 2H/(H + B) vanishes when H equals B, so square tubes also give 0.
    ''' </summary>
    Public Function Iw() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return 0.25 * (2 * Tf * Bf ^ 3 / 12) * (Ht - Tf) ^ 2
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                Return 0
            Case Else
                Return 2 / 3 * (B + H_HS()) * t * (B * H_HS() / 4 * (1 - 2 * H_HS() / (H_HS() + B))) ^ 2
        End Select

    End Function

    ''' <summary>
    ''' Flat width of a flange part. For I-sections it is the outstand beyond the corner, Bf/2 -
    ''' Tw/2 - R(), e.g. 100 - 4 - 18 = 78 for the rolled example. For tubes it is B - 3t. A
    ''' circular tube has no flat flange, so a message box appears and 0 is returned to c_tf and the
    ''' effective-width routines.
    ''' </summary>
    Public Function Cf() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Bf / 2 - Tw / 2 - R()
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return B - 3 * t
            Case Else
                MsgBox("Error CHS / Cf") : Return 0
        End Select

    End Function

    ''' <summary>
    ''' Flat web depth: Ht - 2Tf - 2R() for I-sections, e.g. 400 - 20 - 36 = 344 rolled, or H_HS -
    ''' 3t for tubes. Circular tubes show a message and get 0.
    ''' </summary>
    Public Function Cw() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return (Ht - 2 * Tf - 2 * R())
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return H_HS() - 3 * t
            Case Else
                MsgBox("Error CHS / Cw") : Return 0
        End Select

    End Function

    ''' <summary>
    ''' Radius of gyration √(Iyy/A), e.g. √(1.887e8/7040) ≈ 163.7 for the welded example. iz and ryz
    ''' follow the same pattern with Izz and with Iyy + Izz.
    ''' </summary>
    Public Function iy() As Double
        Return Math.Sqrt(Iyy() / Area())
    End Function

    Public Function iz() As Double
        Return Math.Sqrt(Izz() / Area())
    End Function

    Public Function ryz() As Double
        Return Math.Sqrt((Iyy() + Izz()) / Area())
    End Function

    ''' <summary>
    ''' Corner radius used for widths and for the drawing: Rc for rolled sections and Rc·√2 for
    ''' every other type, so Rc = 5 gives 7.07. That value then shortens Cf and Cw and enters
    ''' EffectiveFlange exactly as a root radius would.
    ''' </summary>
    Public Function R() As Double

        R = Rc
        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            R = Rc * Math.Sqrt(2)
        End If

    End Function

    Public Function betaz() As Double

        Return 0

    End Function

    Public Function zS() As Double

        Return 0

    End Function

    ''' <summary>
    ''' Flange slenderness: Cf/Tf for I-sections (78/10 = 7.8 in the rolled example) or Cf/t for
    ''' tubes. EffectiveFlange divides it by 28.4·ε·√kp.
    ''' </summary>
    Public Function c_tf() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Cf() / Tf
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return Cf() / t
            Case Else
                MsgBox("Error CHS / c_tf") : Return 0
        End Select

    End Function

    ''' <summary>
    ''' Web slenderness: Cw/Tw for I-sections (344/8 = 43 in the rolled example) or Cw/t for tubes.
    ''' </summary>
    Public Function c_tw() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Return Cw() / Tw
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return Cw() / t
            Case Else
                MsgBox("Error CHS / c_tw") : Return 0
        End Select

    End Function


    ''' <summary>
    ''' Area of one rolled fillet for the effective-modulus sums, a quarter of the term Area adds
    ''' for all four. It is 0 for other types, which cancels those lines.
    ''' </summary>
    Private Function Ac() As Double

        If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Return 0.8584073464102069 * Rc ^ 2 / 4
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Own second moment of one rolled fillet, proportional to Rc⁴; 0 for other types.
    ''' </summary>
    Private Function Ic() As Double

        If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Return 0.0075451156415966 * Rc ^ 4
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Rolled-only torsion term for one web-flange junction. It combines the Tw/Tf and Rc/Tf ratios
    ''' with the fourth-power group used in It, and is 0 for other types.
    ''' </summary>
    Private Function Itc() As Double

        If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Return (-0.042 + 0.2204 * Tw / Tf + 0.1355 * Rc / Tf - 0.0865 * Tw * Rc / Tf ^ 2 - 0.0725 * (Tw / Tf) ^ 2) * (((Tf + Rc) ^ 2 + Tw * (Rc + Tw / 4)) / (2 * Rc + Tf)) ^ 4 - 0.21 * Tf ^ 4
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Distance of a fillet centroid from the two plates it joins, a fixed multiple of Rc.
    ''' ModuleEfficace_yy places the upper fillets at Ht - Tf - zGc and the lower ones at Tf + zGc.
    ''' </summary>
    Private Function zGc() As Double

        If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Return 0.22336793894575224 * Rc
        End If

        Return 0

    End Function

    ''' <summary>
    ''' The same fixed multiple applied to the outer corner radius of a tube; 0 for I-sections and
    ''' circular tubes.
    ''' </summary>
    Private Function zGg() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return 0.22336793894575224 * Rext
        End Select

        Return 0

    End Function

    ''' <summary>
    ''' The same multiple applied to the inner corner radius; 0 outside the square and rectangular
    ''' families.
    ''' </summary>
    Private Function zGxi() As Double

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                Return 0.22336793894575224 * Rint
        End Select

        Return 0

    End Function


    ''' <summary>
    ''' Effective widths of an internal plate with flat width Mycw, thickness Myt and stress ratio
    ''' Psi; AireEfficace passes Psi = 1. A buckling factor kt is chosen by the range of Psi, and
    ''' the plate slenderness is (c/t)/(28.4·ε·√kt). Above 0.673 a factor ρ reduces the width. The
    ''' kept width is returned as be1 and be2 at the two ends of the plate, and callers remove Mycw
    ''' - be1 - be2 as a hole.
    ''' </summary>
    Public Sub EffectiveWeb(ByVal epsilonw As Double, ByVal Psi As Double, ByVal Mycw As Double, ByVal Myt As Double, ByRef be1 As Double, ByRef be2 As Double)

        ' Only the lower end is clamped, so a Psi below -3 behaves as -3 in kt, ρ and the tension
        ' length.
        Psi = Math.Max(-3, Psi)

        Dim kt As Double
        ' kt examples: Psi = 1 gives 8.2/2.05 = 4.0; Psi = 0 gives 7.81; Psi = -1 gives 7.81 +
        ' 6.29 + 9.78 = 23.88; Psi = -2 gives 5.98·9 = 53.82.
        If Psi >= 0 Then
            kt = 8.2 / (1.05 + Psi)
        ElseIf Psi >= -1 Then
            kt = 7.81 - 6.29 * Psi + 9.78 * Psi ^ 2
        Else
            kt = 5.98 * (1 - Psi) ^ 2
        End If

        ' Example, c/t = 60 (Mycw 600, Myt 10), ε = 1, Psi = 1: 60/(28.4·2) ≈ 1.056, which is
        ' above 0.673. So ρ = (1.056 - 0.055·4)/1.056² ≈ 0.75, and the Min keeps ρ at most 1.
        Dim Lambda_p_w As Double = Mycw / Myt / (28.4 * epsilonw * Math.Sqrt(kt))
        Dim Rho As Double = 1
        If Lambda_p_w > 0.673 Then
            Rho = Math.Min((Lambda_p_w - 0.055 * (3 + Psi)) / Lambda_p_w ^ 2, 1)
        End If

        Dim beff As Double

        ' Fully compressed plate: beff = ρ·c, split 2/(5 - Psi) to be1 and the rest to be2, which
        ' is half each at Psi = 1. The example keeps 225 at each end of 600 and leaves a hole of
        ' 150.
        If Psi >= 0 Then
            beff = Rho * Mycw
            be1 = 2 / (5 - Psi) * beff
            be2 = beff - 2 / (5 - Psi) * beff
        Else
            ' Partly in tension: beff applies to the compressed length c/(1 - Psi). be1 takes 0.4
            ' of it, and be2 takes 0.6 of it plus the whole tension length c·|Psi|/(1 + |Psi|), so
            ' the tension side is never cut. Example, c = 600, Psi = -1, ρ = 1: beff = 300, be1 =
            ' 120, be2 = 180 + 300 = 480, for a total of 600.
            beff = Rho * Mycw / (1 - Psi)
            be1 = beff * 0.4
            be2 = beff * 0.6 + Mycw * Math.Abs(Psi) / (1 + Math.Abs(Psi))
        End If


    End Sub

    ''' <summary>
    ''' Total effective width of an I-section flange whose outstands have flat width Cf. kp comes
    ''' from Psi clamped to [-3, 1], the slenderness is c_tf/(28.4·ε·√kp), and ρ drops below 1 once
    ''' that slenderness exceeds 0.748. The result rebuilds the flange as two effective outstands
    ''' plus Tw and 2·R(). Bf minus the result is the width callers remove; it equals Bf when ρ is 1
    ''' and Psi ≥ 0.
    ''' </summary>
    Public Function EffectiveFlange(ByVal epsilonf As Double, ByVal Psi As Double) As Double

        Psi = Math.Max(-3, Psi)
        Psi = Math.Min(1, Psi)


        Dim kp As Double = 0.57 - 0.21 * Psi + 0.07 * Psi ^ 2
        ' Example, Psi = 1: kp = 0.43 and √kp ≈ 0.656. With c/t = 20 and ε = 1 the slenderness is
        ' 20/18.62 ≈ 1.074, so ρ = 0.886/1.154 ≈ 0.768.
        Dim Lambda_p_f As Double = c_tf() / (28.4 * epsilonf * Math.Sqrt(kp))

        Dim Rho As Double = 1
        If Lambda_p_f > 0.748 Then
            Rho = (Lambda_p_f - 0.188) / Lambda_p_f ^ 2
            Rho = Math.Min(Rho, 1)
        End If

        Dim beff As Double
        If Psi >= 0 Then
            beff = Rho * Cf()
        Else
            ' For Psi < 0 the reduced width applies to the compressed length only, and the tension
            ' length Cf·|Psi|/(1 + |Psi|) is added back whole.
            beff = Rho * Cf() / (1 - Psi)
            beff += Cf() * Math.Abs(Psi) / (1 + Math.Abs(Psi))
        End If

        ' Example, rolled with Cf 78, ρ 0.768, Tw 8, R 18: 2·59.9 + 8 + 36 ≈ 163.8, so 36.2 is
        ' removed from each flange that a caller reduces.
        Return 2 * beff + Tw + 2 * R()

    End Function

    ''' <summary>
    ''' Effective area under uniform compression, with Psi = 1 throughout. It starts from the gross
    ''' area and removes the ineffective width of each compressed plate times its thickness.
    ''' I-sections lose two flange strips of Bf minus the effective flange width and one web hole.
    ''' Tubes lose two flange holes and two web holes, every tube plate being treated as internal
    ''' through EffectiveWeb. With ρ = 1 every hole has zero width and the gross area comes back.
    ''' </summary>
    Public Function AireEfficace(ByVal ClassWeb As Short, ByVal ClassFlange As Short, ByVal epsilon As Double) As Double

        Dim Aeff As Double = Area()
        Dim be1, be2 As Double
        Dim beff As Double
        Dim a As Double
        Dim Psi As Double = 1

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                'Semelle
                beff = EffectiveFlange(epsilon, Psi)
                ' Both flanges are reduced because the whole section is compressed. For example,
                ' Tf 10 with an effective width of 163.8 removes 2·36.2·10 = 724.
                Aeff -= 2 * (Bf - beff) * Tf

                'Ame centrale
                EffectiveWeb(epsilon, Psi, Cw(), Tw, be1, be2)
                ' Web hole: the flat depth less both kept ends.
                a = Cw() - (be1 + be2)
                Aeff -= a * Tw

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions

                'Semelle
                EffectiveWeb(epsilon, Psi, Cf(), t, be1, be2)
                a = Cf() - (be1 + be2)
                ' Tube flanges and webs come in pairs, hence the factor 2 on each hole.
                Aeff -= 2 * a * t

                'Ame
                EffectiveWeb(epsilon, Psi, Cw(), t, be1, be2)
                a = Cw() - (be1 + be2)
                Aeff -= 2 * a * t

        End Select

        Return Aeff

    End Function


    ''' <summary>
    ''' Effective elastic moduli about y-y, with the flange at lever Ht - Tf/2 from the bottom fibre
    ''' as the one reduced. The steps must run in order: reduce that flange; find the shifted
    ''' centroid MIef from first moments about the bottom fibre; derive the web stress ratio from
    ''' MIef; cut the web hole; recompute MIef; then sum the second moment of the kept parts about
    ''' it. WeffySup divides by the distance to the top fibre and WeffyInf by the distance to the
    ''' bottom fibre.
    ''' </summary>
    Public Sub ModuleEfficace_yy(ByVal ClassWeb As Short, ByVal ClassFlange As Short, ByVal epsilon As Double, ByRef WeffySup As Double, ByRef WeffyInf As Double)

        Dim Aeff As Double
        Dim be1, be2 As Double
        Dim beff As Double
        Dim a As Double
        Dim MIeff As Double
        Dim MSef As Double
        Dim Psi As Double
        Dim MIef As Double



        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                ' IRolled multiplies the fillet lines so they count only for rolled sections. Ac
                ' and Ic also return 0 otherwise, so this is a second guard.
                Dim IRolled As Short = 1
                If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then IRolled = 0

                Psi = 1

                'Semelle
                beff = EffectiveFlange(epsilon, Psi)
                ' Only one flange strip is removed here, unlike AireEfficace, which removes two.
                Aeff = Area() - (Bf - beff) * Tf

                ' MSef is the first moment about the bottom fibre: the gross area at zG less the
                ' removed strip at Ht - Tf/2. Dividing by the reduced area gives the centroid
                ' height MIef, which falls below Ht/2 once the top flange loses width.
                MSef = zG() * Area() - (Bf - beff) * Tf * (Ht - Tf / 2)
                MIef = MSef / Aeff

                ' Psi is the ratio of the signed distances from MIef to the lower and upper ends
                ' of the flat web, Tf + R and Ht - Tf - R. It is negative when the centroid lies
                ' inside the web. Example, ends at 28 and 372 with MIef = 195: (28 - 195)/(372 -
                ' 195) ≈ -0.94.
                Psi = (Tf + R() - MIef) / (Ht - Tf - R() - MIef)

                'Ame centrale
                EffectiveWeb(epsilon, Psi, Cw(), Tw, be1, be2)
                ' a is the part EffectiveWeb did not keep. With ρ = 1 it is 0, and the rest of the
                ' method rebuilds the gross web.
                a = Cw() - be1 - be2

                Aeff -= a * Tw


                ' The hole starts be2 above the lower web end Tf + R, and its centre is a/2
                ' higher. Its first moment is removed before the centroid is recomputed from the
                ' new area.
                MSef -= a * Tw * (Tf + R() + be2 + a / 2)
                MIef = MSef / Aeff

                'Aire efficace
                MIeff = beff * Tf ^ 3 / 12
                ' The second moment is rebuilt part by part about MIef with the parallel-axis
                ' rule. The parts are the reduced top flange, the upper fillets, the upper web
                ' strip be1 + R, the lower web strip be2 + R, the lower fillets and the full
                ' bottom flange. The hole between the two web strips is simply left out.
                MIeff += beff * Tf * (Ht - Tf / 2 - MIef) ^ 2
                MIeff += 2 * Ic() * IRolled
                MIeff += 2 * Ac() * (Ht - Tf - zGc() - MIef) ^ 2 * IRolled

                MIeff += Tw * (be1 + R()) ^ 3 / 12
                MIeff += Tw * (be1 + R()) * (Ht - Tf - (be1 + R()) / 2 - MIef) ^ 2
                MIeff += Tw * (be2 + R()) ^ 3 / 12
                MIeff += Tw * (be2 + R()) * (Tf + (be2 + R()) / 2 - MIef) ^ 2
                MIeff += 2 * Ic() * IRolled
                MIeff += 2 * Ac() * (Tf + zGc() - MIef) ^ 2 * IRolled

                MIeff += Bf * Tf ^ 3 / 12
                MIeff += Bf * Tf * (Tf / 2 - MIef) ^ 2

                ' Each modulus divides by its own fibre distance. With MIef = 190 and Ht = 400,
                ' MIeff is divided by 210 for the top and by 190 for the bottom, so the bottom
                ' modulus is the larger.
                WeffySup = MIeff / (Ht - MIef)
                WeffyInf = MIeff / MIef


            ' Tubes: one flange is treated as an internal plate and reduced first. The webs then
            ' use the stress ratio from the shifted centroid, both through EffectiveWeb.
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions

                Psi = 1

                'Semelle
                EffectiveWeb(epsilon, Psi, Cf(), t, be1, be2)
                a = Cf() - (be1 + be2)
                ' Only one flange hole is removed here, at lever H_HS - t/2 from the bottom fibre.
                Aeff = Area() - a * t

                'AE / Y - Y
                MSef = zG() * Area() - a * t * (H_HS() - t / 2)
                MIef = MSef / Aeff

                ' Same stress ratio as in the I-section branch, with the web's flat part running
                ' from t + Rint to H_HS - t - Rint.
                Psi = (t + Rint - MIef) / (H_HS() - t - Rint - MIef)

                'Ame
                EffectiveWeb(epsilon, Psi, Cw(), t, be1, be2)

                'AE / Y - Y
                Aeff -= (Cw() - be1 - be2) * t


                ' The web hole is centred t + Rint + be2 plus half its length above the bottom
                ' fibre.
                MSef -= (Cw() - be1 - be2) * t * (t + Rint + be2 + (Cw() - be1 - be2) / 2)
                MIef = MSef / Aeff


                'Aire efficace
                MIeff = Iyy() + Area() * (zG() - MIef) ^ 2

                ' The inertia starts from the gross Iyy moved to MIef by the parallel-axis rule,
                ' and then the flange hole is removed at H_HS - t/2.
                MIeff -= a * t ^ 3 / 12 + a * t * (H_HS() - t / 2 - MIef) ^ 2

                'Wef - Ame centrale
                a = Cw() - be1 - be2

                ' Each of the two webs loses its hole, measured from the lower end of its flat
                ' part.
                MIeff -= 2 * (t * a ^ 3 / 12 + a * t * (t + Rint + a / 2 - MIef) ^ 2)
                WeffySup = MIeff / (H_HS() - MIef)
                WeffyInf = MIeff / MIef

            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Effective elastic moduli about z-z. For I-sections, both flanges lose the outstand reduction
    ''' on one side of the web only, and the centroid shift and inertia are worked out directly.
    ''' Tubes follow the y-y method with B in place of the depth: one web is reduced first, then the
    ''' flanges with the stress ratio from the shifted centroid.
    ''' </summary>
    Public Sub ModuleEfficace_zz(ByVal ClassWeb As Short, ByVal ClassFlange As Short, ByVal epsilon As Double, ByRef WeffzSup As Double, ByRef WeffzInf As Double)

        Dim Aeff As Double
        Dim be1, be2 As Double
        Dim beff As Double
        Dim a As Double
        Dim Psi As Double
        Dim MSef As Double
        Dim MIef As Double
        Dim IRolled As Short

        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions


                IRolled = 1
                If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then IRolled = 0


                '*** Calcul par interaction avec l'axe yy

                'Semelle
                Psi = (Tw / 2 + R()) / (Bf / 2)
                ' Psi is the distance from the web axis to the corner, Tw/2 + R, over the half
                ' width Bf/2, e.g. 22/100 = 0.22 for the rolled example. beff is half of
                ' EffectiveFlange's total, the kept half width on the reduced side.
                beff = EffectiveFlange(epsilon, Psi) / 2

                ' Each of the two flanges loses the strip from beff out to Bf/2.
                Aeff = Area() - 2 * (Bf / 2 - beff) * Tf

                ' Here MSef is the centroid shift itself, not a first moment. It is the removed
                ' strips' first moment about the web axis, taken at their centre Bf/4 + beff/2,
                ' divided by the reduced area. The sign is negative because the shift moves away
                ' from the reduced side.
                MSef = -2 * Tf * (Bf / 2 - beff) * (Bf / 4 + beff / 2) / Aeff
                ' MIef here holds the reduced inertia about the shifted axis: Izz minus each
                ' removed strip's parallel-axis and own terms, then minus Aeff times the shift
                ' squared.
                MIef = Izz() - Aeff * MSef ^ 2 - 2 * (Bf / 2 - beff) * Tf * (Bf / 4 + beff / 2) ^ 2
                MIef -= 2 * Tf * (Bf / 2 - beff) ^ 3 / 12

                ' Moduli to the two flange tips: Sup uses Bf/2 less the shift, and Inf uses beff
                ' plus the shift.
                WeffzSup = MIef / (Bf / 2 - Math.Abs(MSef))
                WeffzInf = MIef / (beff + Math.Abs(MSef))

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions

                'Semelle
                Psi = 1
                EffectiveWeb(epsilon, Psi, Cw(), t, be1, be2)
                a = Cw() - (be1 + be2)
                ' Area after one web hole.
                Aeff = Area() - a * t

                '*** Calcul par interaction avec l'axe yy

                'Semelle
                MSef = B / 2 * Area() - a * t * (B - t / 2)
                MIef = MSef / Aeff


                ' Stress ratio across the flange flat part, which runs from t + Rint to B - t -
                ' Rint across the width.
                Psi = (t + Rint - MIef) / (B - t - Rint - MIef)


                'Ame
                EffectiveWeb(epsilon, Psi, Cf(), t, be1, be2)

                'AE / Y - Y
                Aeff -= (Cf() - be1 - be2) * t


                MSef -= (Cf() - be1 - be2) * t * (t + Rint + be2 + (Cf() - be1 - be2) / 2)
                MIef = MSef / Aeff


                'Aire efficace
                Dim MIeff As Double

                ' Gross Izz moved to the shifted axis; the web hole and the two flange holes are
                ' then removed with the parallel-axis rule.
                MIeff = Izz() + Area() * (B / 2 - MIef) ^ 2

                MIeff -= a * t ^ 3 / 12 + a * t * (B - t / 2 - MIef) ^ 2

                'Wef - Ame centrale
                a = Cf() - be1 - be2

                MIeff -= 2 * (t * a ^ 3 / 12 + a * t * (t + Rint + a / 2 - MIef) ^ 2)

                WeffzSup = MIeff / (B - MIef)
                WeffzInf = MIeff / MIef

            Case Else

        End Select


    End Sub


    ''' <summary>
    ''' Draws the bare outline in section coordinates centred on the centroid. Point arrays go to
    ''' RemplirZone or ContourZone, and ParAff does the scaling. Each outline is built as one
    ''' quarter, mirrored across the vertical axis in reverse order so the points keep running round
    ''' the contour, then mirrored across the horizontal axis the same way.
    ''' </summary>
    Public Sub DrawSectionNue(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByRef ParAff As strucAffichage, ByVal lRemplissage As Boolean)


        Select Case TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                'RS - Dessin des contours
                Dim xx(), yy() As Single
                ReDim xx(-1), yy(-1)

                ' The quarter starts at the web face on the horizontal axis.
                Dim nS As Integer = 0
                ReDim xx(0), yy(0)
                xx(0) = Tw / 2
                yy(0) = 0

                ' Rolled: six points on the root arc at angles from π down to π/2 in steps of
                ' π/10. They run from the web face at Ht/2 - Tf - Rc up to the flange underside at
                ' Tw/2 + Rc.
                If TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

                    nS = 6
                    ReDim Preserve xx(nS), yy(nS)

                    For i As Integer = 1 To 6
                        xx(i) = Tw / 2 + Rc * (1 + CSng(Math.Cos(Math.PI - (i - 1) * Math.PI / 10)))
                        yy(i) = Ht / 2 - Tf - Rc + Rc * CSng(Math.Sin(Math.PI - (i - 1) * Math.PI / 10))
                    Next
                Else
                    ' Welded: the corner is a straight chamfer from R() below the flange on the
                    ' web face to R() along the flange.
                    nS = 2
                    ReDim Preserve xx(nS), yy(nS)
                    xx(1) = Tw / 2
                    yy(1) = Ht / 2 - Tf - R()
                    xx(2) = Tw / 2 + R()
                    yy(2) = Ht / 2 - Tf
                End If

                ' Flange tip at the underside, then the top corner. After this step nS indexes the
                ' last point of the quarter: 8 for rolled, 4 for welded.
                ReDim Preserve xx(nS + 2), yy(nS + 2)
                xx(nS + 1) = Bf / 2
                yy(nS + 1) = Ht / 2 - Tf
                xx(nS + 2) = Bf / 2
                yy(nS + 2) = Ht / 2
                nS += 2

                'RS - deuxième partie
                ReDim Preserve xx(2 * nS + 1), yy(2 * nS + 1)
                ' Point i takes the mirror of point 2·nS + 1 - i, so the new half runs back from
                ' the centre line in order. Index nS + 1 reflects point nS, which keeps the top
                ' edge continuous.
                For i As Integer = nS + 1 To 2 * nS + 1
                    xx(i) = -xx(2 * nS + 1 - i)
                    yy(i) = yy(2 * nS + 1 - i)
                Next

                '**** 1 / 2 profile
                nS *= 2

                ' Second mirror, about the horizontal axis, in the same reversed order, closing
                ' the outline.
                ReDim Preserve xx(2 * nS + 1), yy(2 * nS + 1)
                For i As Integer = nS + 1 To 2 * nS + 1
                    xx(i) = xx(2 * nS + 1 - i)
                    yy(i) = -yy(2 * nS + 1 - i)
                Next

                ' Point count passed to the drawing routines: 34 for rolled and 18 for welded,
                ' equal to the array length.
                nS = 2 * nS + 2


                If lRemplissage Then
                    RemplirZone(MyGr, MyBrush, xx, yy, nS, ParAff, True)
                Else
                    ContourZone(MyGr, Pens.Black, xx, yy, nS, ParAff)
                End If

                'Epaisseur d'ame variable
                If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then

                    'Epaisseur d'ame variable
                    ReDim xx(2), yy(2)
                    ' Welded only: the four chamfer triangles between web and flanges are filled
                    ' black. The same three points are reflected by flipping x, then y, then x
                    ' again, which visits the four corners in turn.
                    xx(0) = Tw / 2
                    yy(0) = Ht / 2 - Tf
                    xx(1) = Tw / 2
                    yy(1) = Ht / 2 - Tf - R()
                    xx(2) = Tw / 2 + R()
                    yy(2) = Ht / 2 - Tf

                    RemplirZone(MyGr, Brushes.Black, xx, yy, 3, ParAff, True)

                    For i As Integer = 0 To 2
                        xx(i) = -xx(i)
                    Next
                    RemplirZone(MyGr, Brushes.Black, xx, yy, 3, ParAff, True)
                    For i As Integer = 0 To 2
                        yy(i) = -yy(i)
                    Next
                    RemplirZone(MyGr, Brushes.Black, xx, yy, 3, ParAff, True)
                    For i As Integer = 0 To 2
                        xx(i) = -xx(i)
                    Next
                    RemplirZone(MyGr, Brushes.Black, xx, yy, 3, ParAff, True)

                End If

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions

                ' Circular tube: a ring of outer diameter Dext and inner diameter Dext - 2t at the
                ' origin.
                AddTubeCirculaire(MyGr, MyBrush, 0, 0, Dext, Dext - 2 * t, ParAff)

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions

                Dim xx(), yy() As Single
                ReDim xx(-1), yy(-1)

                Dim iL As Integer = 0

                'Contour extérieur***

                'Premier quart de cercle
                ReDim xx(0), yy(0)

                ' Outer tube contour, starting at the middle of the left side. Six points lie on
                ' the top-left corner arc of radius Rext, followed by the top centre point, then
                ' the whole set is mirrored as for the I-section.
                xx(0) = -B / 2
                yy(0) = 0

                iL = 6
                ReDim Preserve xx(iL), yy(iL)
                For i As Integer = 1 To 6
                    xx(i) = -B / 2 + Rext * (1 + CSng(Math.Cos(Math.PI - (i - 1) * Math.PI / 10)))
                    yy(i) = H_HS() / 2 - Rext + Rext * CSng(Math.Sin(Math.PI - (i - 1) * Math.PI / 10))
                Next

                ReDim Preserve xx(iL + 2), yy(iL + 2)
                xx(iL + 1) = 0
                yy(iL + 1) = H_HS() / 2

                ' iL moves to the top centre point. The array slot above it is then filled by the
                ' first mirrored point.
                iL += 1
                'Seconde partie
                ReDim Preserve xx(2 * iL + 1), yy(2 * iL + 1)

                'X - Sym
                For i As Integer = iL + 1 To 2 * iL + 1
                    xx(i) = -xx(2 * iL + 1 - i)
                    yy(i) = yy(2 * iL + 1 - i)
                Next

                'Seconde moitié
                iL *= 2
                ReDim Preserve xx(2 * iL + 1), yy(2 * iL + 1)
                'Y - Sym
                For i As Integer = iL + 1 To 2 * iL + 1
                    xx(i) = xx(2 * iL + 1 - i)
                    yy(i) = -yy(2 * iL + 1 - i)
                Next

                'Fin
                iL = 2 * iL + 1

                'Dessin
                If lRemplissage Then
                    RemplirZone(MyGr, MyBrush, xx, yy, iL, ParAff, True)
                Else
                    ContourZone(MyGr, Pens.Black, xx, yy, iL, ParAff)
                End If

                'Contour intérieur***
                iL = 0

                'Premier quart de cercle
                ReDim xx(0), yy(0)

                ' Inner contour, with the same construction moved inward by t and rounded with
                ' Rint.
                xx(0) = -B / 2 + t
                yy(0) = 0
                iL = 6
                ReDim Preserve xx(iL), yy(iL)
                For i As Integer = 1 To 6
                    xx(i) = -(B / 2 - t) + Rint * (1 + CSng(Math.Cos(Math.PI - (i - 1) * Math.PI / 10)))
                    yy(i) = H_HS() / 2 - t - Rint + Rint * CSng(Math.Sin(Math.PI - (i - 1) * Math.PI / 10))
                Next

                ReDim Preserve xx(iL + 2), yy(iL + 2)
                xx(iL + 1) = 0
                yy(iL + 1) = H_HS() / 2 - t
                iL += 1

                'Seconde partie
                ReDim Preserve xx(2 * iL + 1), yy(2 * iL + 1)

                'X - Sym
                For i As Integer = iL + 1 To 2 * iL + 1
                    xx(i) = -xx(2 * iL + 1 - i)
                    yy(i) = yy(2 * iL + 1 - i)
                Next

                'Seconde moitié
                iL *= 2
                ReDim Preserve xx(2 * iL + 1), yy(2 * iL + 1)
                'Y - Sym
                For i As Integer = iL + 1 To 2 * iL + 1
                    xx(i) = xx(2 * iL + 1 - i)
                    yy(i) = -yy(2 * iL + 1 - i)
                Next

                'Fin
                iL = 2 * iL + 1

                'Dessin
                If lRemplissage Then
                    ' When filling, the inner contour is painted white over the body, so the bore
                    ' shows as empty.
                    RemplirZone(MyGr, Brushes.White, xx, yy, iL, ParAff, True)
                Else
                    ContourZone(MyGr, Pens.Black, xx, yy, iL, ParAff)
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Draws the filled section and, when lShowCotation is set, the dimension arrows, lines and
    ''' texts for the family's main dimensions. lShowSymbol replaces numeric values with symbols
    ''' such as h, bf, tf, t, r and Rext. Labels are placed in section units, offset by multiples of
    ''' the text height a.
    ''' </summary>
    Public Sub DrawSection(ByRef MyGr As Graphics, ByVal sHI As Single, ByVal sWI As Single, ByRef ParAff As strucAffichage, ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean)

        Dim MyBrush As New SolidBrush(Color.DarkGray)

        ' a is the height of one line of dimension text converted to section units by ParAff.CRed,
        ' so label offsets keep their screen size at any zoom.
        Dim a As Single = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed

        DrawSectionNue(MyGr, MyBrush, ParAff, True)

        ' indDimensionUnit is shared state read by GetStringInUnit. It is set to 2 for these
        ' labels and the saved value is put back at the end.
        Dim iOldDimensionUnit As Short = indDimensionUnit
        indDimensionUnit = 2

        ' CONTOUR
        Dim strT As String
        Dim MyColor As Color
        Dim Mypen As System.Drawing.Pen
        Dim MyBrush2 As System.Drawing.SolidBrush

        If lShowCotation = True Then

            'Cotation***
            MyColor = System.Drawing.Color.Black
            Mypen = New System.Drawing.Pen(MyColor)
            MyBrush2 = New SolidBrush(MyColor)

            ' s2 = √2 and sR2 = 1 - √2/2 place a 45° leader on a corner. The point lies Rc·sR2 in
            ' from each face on an arc, or Rc/√2 in on the welded chamfer, which is the chamfer's
            ' midpoint.
            Dim s2 As Single = System.Math.Sqrt(2)
            Dim sR2 As Single = (1 - s2 / 2)
            Dim Xe, Ye As Single


            Select Case TypeOfProfile

                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                    'Cotations***
                    Xe = -Tw / 2 - R() - 1 / 2 * a
                    Ye = Ht / 2 - Tf - R() - 1 / 2 * a

                    If lShowSymbol Then
                        strT = "r"
                    Else
                        strT = GetStringInUnit(Rc, Enum_TypeOfVariable.Dimension, False)
                    End If

                    ' A radius label appears only when Rc exceeds 0.00001.
                    If Rc > 0.00001 Then

                        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
                            AddFleche(MyGr, Mypen, -Tw / 2 - Rc / s2, Ht / 2 - Tf - Rc / s2, Xe, Ye, ParAff, True, False)
                        Else
                            AddFleche(MyGr, Mypen, -Tw / 2 - Rc * sR2, Ht / 2 - Tf - Rc * sR2, Xe, Ye, ParAff, True, False)
                        End If

                        AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe - 0.2 * a, Ye - 0.2 * a, 0, ParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

                    End If

                    ' Web thickness is shown by two facing arrows on the web faces, one text
                    ' height a above the lower corner.
                    Xe = Tw / 2
                    Ye = -Ht / 2 + Tf + R() + a

                    If lShowSymbol Then
                        strT = "tw"
                    Else
                        strT = GetStringInUnit(Tw, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddFleche(MyGr, Mypen, -Xe, Ye, -Xe - a, Ye, ParAff, True, False)
                    AddFleche(MyGr, Mypen, Xe, Ye, Xe + a, Ye, ParAff, True, False)

                    AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe + 1.2 * a, Ye, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    If lShowSymbol Then
                        strT = "h"
                    Else
                        strT = GetStringInUnit(Ht, Enum_TypeOfVariable.Dimension, False)
                    End If
                    ' Depth is dimensioned half a text height left of the flange tips, flange
                    ' width above the top, and flange thickness on the right at the lower flange.
                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, -Bf / 2 - 1 / 2 * a, -Bf / 2 - 1 / 2 * a, -Ht / 2, Ht / 2, a, False, enu_DirectionCotation.Vertical)

                    If lShowSymbol Then
                        strT = "bf"
                    Else
                        strT = GetStringInUnit(Bf, Enum_TypeOfVariable.Dimension, False)
                    End If
                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, -Bf / 2, Bf / 2, +Ht / 2 + 1 / 2 * a, Ht / 2 + 1 / 2 * a, a, False, enu_DirectionCotation.Horizontal)

                    If lShowSymbol Then
                        strT = "tf"
                    Else
                        strT = GetStringInUnit(Tf, Enum_TypeOfVariable.Dimension, False)
                    End If
                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, Bf / 2 + 1 / 2 * a, Bf / 2 + 1 / 2 * a, -Ht / 2, -Ht / 2 + Tf, -1.2 * a, False, enu_DirectionCotation.Vertical)

                    ' Designation and steel lines are stacked at 1.5a, 0 and -1.5a to the right of
                    ' the web.
                    AddTexte(MyGr, Brushes.DarkRed, Etiquette, MyFontNormal, Tw / 2 + 1 / 2 * a, 1.5 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    ' Steel text is skipped only when there is no grade name and the steel is not
                    ' user-defined. A user steel shows its yield strength alone; a listed steel
                    ' also shows grade and quality.
                    If Not (AcierNew.Nuance = String.Empty AndAlso Not AcierNew.lUser) Then

                        If Not AcierNew.lUser Then
                            AddTexte(MyGr, Brushes.DarkRed, AcierNew.Nuance & " - " & AcierNew.Qualite, MyFontNormal, Tw / 2 + 1 / 2 * a, 0, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                        End If
                        ' LimiteFy is divided by 1000 and rounded for the MPa label, so 355000
                        ' prints as fy = 355 MPa.
                        AddTexte(MyGr, Brushes.DarkRed, "fy = " & Format(LimiteFy() / 1000, "0") & " MPa", MyFontNormal, Tw / 2 + 1 / 2 * a, -1.5 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    End If

                Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions

                    If lShowSymbol Then
                        strT = "t"
                    Else
                        strT = GetStringInUnit(t, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddFleche(MyGr, Mypen, Dext / 2 - t, 0, Dext / 2 - t - a, 0, ParAff, True, False)
                    AddFleche(MyGr, Mypen, Dext / 2, 0, Dext / 2 + a, 0, ParAff, True, False)

                    AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Dext / 2 + 1.2 * a, 0, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    If lShowSymbol Then
                        strT = "D"
                    Else
                        strT = GetStringInUnit(Dext, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, -Dext / 2, Dext / 2, -a, -a, -Dext / 2 - a, False, enu_DirectionCotation.Horizontal)

                    'Designation***
                    strT = Gamme & " " & Etiquette
                    ' Tube labels are centred by shifting them left by half their measured width
                    ' in section units.
                    AddTexte(MyGr, Brushes.DarkRed, strT, MyFontNormal, -MyGr.MeasureString(strT, MyFontNormal).Width / ParAff.CRed / 2, 1.5 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    If Not (AcierNew.Nuance = String.Empty AndAlso Not AcierNew.lUser) Then

                        If Not AcierNew.lUser Then
                            strT = AcierNew.Nuance & " - " & AcierNew.Qualite
                            AddTexte(MyGr, Brushes.DarkRed, strT, MyFontNormal, -MyGr.MeasureString(strT, MyFontNormal).Width / ParAff.CRed / 2, 0, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                        End If
                        strT = "fy = " & Format(LimiteFy() / 1000, "0") & " MPa"
                        AddTexte(MyGr, Brushes.DarkRed, strT, MyFontNormal, -MyGr.MeasureString(strT, MyFontNormal).Width / ParAff.CRed / 2, -1.5 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    End If

                Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions

                    If lShowSymbol Then
                        strT = "t"
                    Else
                        strT = GetStringInUnit(t, Enum_TypeOfVariable.Dimension, False)
                    End If
                    AddFleche(MyGr, Mypen, -B / 2, 0, -B / 2 - a, 0, ParAff, True, False)
                    AddFleche(MyGr, Mypen, -B / 2 + t, 0, -B / 2 + t + a, 0, ParAff, True, False)

                    AddTexte(MyGr, MyBrush2, strT, MyFontCotation, -B / 2 + t + 1.2 * a, 0, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    If lShowSymbol Then
                        strT = "b"
                    Else
                        strT = GetStringInUnit(B, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, -B / 2, B / 2, -B / 2 - a, -B / 2 - a, -a, False, enu_DirectionCotation.Horizontal)



                    'Rext***
                    Xe = -B / 2 + Rext
                    ' Outer-radius leader from the 45° point of the top-left corner to the arc
                    ' centre.
                    Ye = +B / 2 - Rext

                    If lShowSymbol Then
                        strT = "Rext"
                    Else
                        strT = GetStringInUnit(Rext, Enum_TypeOfVariable.Dimension, False)
                    End If

                    If Rext > 0.00001 Then
                        AddFleche(MyGr, Mypen, -B / 2 + Rext * sR2, B / 2 - Rext * sR2, Xe, Ye, ParAff, True, False)
                        AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe + 0.2 * a, Ye - 0.2 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                    End If

                    'Rint***
                    Xe = +B / 2 - t - Rint
                    ' Inner-radius leader at the top-right inner corner, with right-aligned text.
                    Ye = +B / 2 - t - Rint

                    If lShowSymbol Then
                        strT = "Rint"
                    Else
                        strT = GetStringInUnit(Rint, Enum_TypeOfVariable.Dimension, False)
                    End If

                    If Rext > 0.00001 Then
                        AddFleche(MyGr, Mypen, +B / 2 - t - Rint * sR2, +B / 2 - t - Rint * sR2, Xe, Ye, ParAff, True, False)
                        AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe - 0.2 * a, Ye - 0.2 * a, 0, ParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
                    End If

                Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions

                    If lShowSymbol Then
                        strT = "t"
                    Else
                        strT = GetStringInUnit(t, Enum_TypeOfVariable.Dimension, False)
                    End If
                    AddFleche(MyGr, Mypen, -B / 2, 0, -B / 2 - a, 0, ParAff, True, False)
                    AddFleche(MyGr, Mypen, -B / 2 + t, 0, -B / 2 + t + a, 0, ParAff, True, False)

                    AddTexte(MyGr, MyBrush2, strT, MyFontCotation, -B / 2 + t + 1.2 * a, 0, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

                    If lShowSymbol Then
                        strT = "b"
                    Else
                        strT = GetStringInUnit(B, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, -B / 2, B / 2, -H / 2 - a, -H / 2 - a, -a, False, enu_DirectionCotation.Horizontal)

                    If lShowSymbol Then
                        strT = "h"
                    Else
                        strT = GetStringInUnit(H, Enum_TypeOfVariable.Dimension, False)
                    End If

                    AddCotation(strT, MyGr, ParAff, Mypen, MyBrush2, +B / 2 + a, +B / 2 + a, -H / 2, H / 2, -a, False, enu_DirectionCotation.Vertical)


                    'Rext***
                    Xe = -B / 2 + Rext
                    Ye = +H / 2 - Rext

                    If lShowSymbol Then
                        strT = "Rext"
                    Else
                        strT = GetStringInUnit(Rext, Enum_TypeOfVariable.Dimension, False)
                    End If

                    If Rext > 0.00001 Then
                        AddFleche(MyGr, Mypen, -B / 2 + Rext * sR2, H / 2 - Rext * sR2, Xe, Ye, ParAff, True, False)
                        AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe + 0.2 * a, Ye - 0.2 * a, 0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                    End If

                    'Rint***
                    Xe = +B / 2 - t - Rint
                    Ye = +H / 2 - t - Rint

                    If lShowSymbol Then
                        strT = "Rint"
                    Else
                        strT = GetStringInUnit(Rint, Enum_TypeOfVariable.Dimension, False)
                    End If

                    If Rext > 0.00001 Then
                        AddFleche(MyGr, Mypen, +B / 2 - t - Rint * sR2, +H / 2 - t - Rint * sR2, Xe, Ye, ParAff, True, False)
                        AddTexte(MyGr, MyBrush2, strT, MyFontCotation, Xe - 0.2 * a, Ye - 0.2 * a, 0, ParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
                    End If


            End Select

            ' The pen and brush are disposed once the dimensions are drawn.
            Mypen.Dispose()
            MyBrush2.Dispose()

        End If

        MyBrush.Dispose()

        ' Restores the unit index saved at the start.
        indDimensionUnit = iOldDimensionUnit
    End Sub

    ''' <summary>
    ''' Yield strength used for the whole section. I-sections ask the steel at the flange thickness
    ''' and at the web thickness and keep the lower value; tubes ask at the wall thickness.
    ''' Classe_CHS and the drawing read it, and the drawing divides it by 1000 to show MPa.
    ''' </summary>
    Public Function LimiteFy() As Double

        Select Case TypeOfProfile

            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Dim MyFy_Af As Double = AcierNew.LimiteFy(Tf)
                Dim MyFy_Aw As Double = AcierNew.LimiteFy(Tw)
                Return Math.Min(MyFy_Af, MyFy_Aw)
            Case Else
                Return AcierNew.LimiteFy(t)
        End Select

    End Function



#Region "Verification"

    ''' <summary>
    ''' Rejects an I-section whose flange is no wider than the web plus two corner legs of √2·Rc, or
    ''' whose depth leaves no web between those legs. Example, Rc 5, Tw 8, Tf 10: Bf must exceed
    ''' 22.14 and Ht must exceed 34.14.
    ''' </summary>
    Public Function CheckPRS() As Boolean

        If Bf <= 2 * Rc * Math.Sqrt(2) + Tw OrElse _
        Ht <= 2 * Tf + 2 * Rc * Math.Sqrt(2) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' A tube needs a bore: Dext = 2t, a solid bar, is rejected.
    ''' </summary>
    Public Function CheckCHS() As Boolean

        If Dext <= 2 * t Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Square tube: the width must exceed twice (t + Rint), leaving a flat part between the
    ''' corners; IsGreater decides the comparison.
    ''' </summary>
    Public Function CheckSHS() As Boolean

        If Not IsGreater(B, 2 * (t + Rint)) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Rectangular tube: the same width test as for the square tube, plus H ≥ B, so the depth is
    ''' never the smaller side.
    ''' </summary>
    Public Function CheckRHS() As Boolean

        If Not IsGreater(B, 2 * (t + Rint)) OrElse Not IsGreaterOrEqual(H, B) Then Return False

        Return True

    End Function


#End Region

    ''' <summary>
    ''' Finds the plastic neutral axis of an I-section under axial force NEd (negative is
    ''' compression) and moment sign MEd, as a height between 0 and Ht on the axis CalculMply uses.
    ''' One flange has effective width beff and the other full width Bf; fyf and fyw are the flange
    ''' and web yield strengths. The walk crosses flange, fillet, web, fillet and flange, comparing
    ''' NEd with the axial force that puts the axis at each zone boundary. Flat zones are solved
    ''' directly and fillets by bisection on the arc angle.
    ''' </summary>
    Private Function CalculzANP(ByVal fyf As Double, ByVal fyw As Double, ByVal beff As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim Ac_min As Double, Ac_max As Double, Aconge As Double
        Dim phi As Double = 0
        Dim phi_t As Double, phi_c As Double
        Dim NwebEd_N1 As Double, Aeff_Nul As Double, NwebEd_N2 As Double
        Dim NwebEd_max As Double, NwebEd As Double, Anet As Double

        ' Fillets count only for rolled sections. With Rci = 0 every fillet force step is zero, so
        ' each fillet test repeats the previous threshold and is skipped.
        Dim Rci As Double = Rc
        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rci = 0

        '*** Calcul de Ay et Am
        NwebEd_max = (beff + Bf) * Tf * fyf

        ' NwebEd_max is the full plastic axial force. Example, 400×200×10×8 with Bf = beff = 200,
        ' unit yield strength and Rci = 0: 4000 + 3040 = 7040.
        NwebEd_max += (Ht - 2 * Tf) * Tw * fyw

        NwebEd_max += 0.8584073464102069 * Rci ^ 2 * fyw

        Dim zpl As Double

        ' MEd = 0 takes the negative-moment walk in the Else part.
        If MEd > 0 Then

            ' NEd at or beyond the full plastic force, in compression or tension, leaves no
            ' moment. The axis is put at an end, where CalculMply returns 0.
            If NEd <= -NwebEd_max Then

                'MEd > 0 et NEd Compression maximal
                '#####################################################

                Return Ht

            ElseIf NEd >= NwebEd_max Then

                'MEd > 0 et NEd Traction maximal
                '#####################################################

                Return 0

            Else

                '*** MEd > 0 et NEd non maximal

                Aeff_Nul = beff * Tf * fyf
                ' Aeff_Nul collects the force of the zones passed so far and NwebEd the force of
                ' the rest. Aeff_Nul - NwebEd is the NEd that places the axis exactly at the
                ' current boundary; in the example the first boundary is 2000 - 5040 = -3040.
                NwebEd = NwebEd_max - Aeff_Nul

                'Flange AN + web compression
                If NEd <= Aeff_Nul - NwebEd Then

                    ' Axis inside the beff flange, solved directly. Example, NEd = -5000: 400 -
                    ' (7040 - 5000)/(2·200) = 394.9.
                    Return Ht - (NwebEd_max + NEd) / (2 * beff * fyf)

                Else
                    'BFlange entièrement tendues + Am AN
                    NwebEd_N1 = (0.8584073464102069 * Rci ^ 2 / 2 + Tw * Rci) * fyw
                    Aeff_Nul += NwebEd_N1
                    NwebEd -= NwebEd_N1

                    If NEd <= Aeff_Nul - NwebEd Then

                        'BFlange AN + web et congé compression
                        phi_c = 0
                        phi_t = Math.PI / 2

                        ' Bisection on phi over [0, π/2]. The bracket halves each pass, so about
                        ' 13 passes bring it under the tolerance. Each pass compares the force on
                        ' one side (NwebEd_N2) minus the rest (Anet) with NEd and keeps the half
                        ' that still contains the balance.
                        Do While phi_t - phi_c > 0.0003141592653589793

                            phi = (phi_c + phi_t) / 2

                            Ac_min = Rci ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                            Ac_max = Rci ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                            'BFlange totalement comprimées + Am + Acg.AN
                            NwebEd_N2 = Bf * Tf * fyf
                            ' The trial force on one side combines the full flange, the web stub
                            ' beside the fillet and the two fillet pieces cut at angle phi.
                            NwebEd_N2 += (1 - Math.Sin(phi)) * Rci * Tw * fyw
                            NwebEd_N2 += 2 * (Ac_min + Ac_max) * fyw

                            Anet = NwebEd_max - NwebEd_N2
                            If NwebEd_N2 - Anet > NEd Then
                                phi_c = phi
                            Else
                                phi_t = phi
                            End If
                        Loop

                        ' phi = 0 gives the web end of the fillet, Ht - Tf - Rci, and phi = π/2
                        ' gives the flange face, Ht - Tf.
                        Return Ht - Tf - Rci + Rci * Math.Sin(phi)


                    Else
                        'web entièrement comprimé

                        'BFlange comprimé + Am tendu
                        NwebEd_N1 = (Ht - 2 * Tf - 2 * Rci) * Tw * fyw
                        Aeff_Nul += NwebEd_N1
                        NwebEd -= NwebEd_N1

                        ' Web branch. Example, NEd = 0: the thresholds were -3040 and 3040, so zpl
                        ' = 7040/2 - 2000 = 1520 and the height is 400 - (1520/8 + 10) = 200,
                        ' mid-depth as symmetry requires.
                        If NEd <= Aeff_Nul - NwebEd Then

                            'BFlange + Am AN + souscongé compression
                            zpl = (NEd + NwebEd_max) / 2 - Bf * Tf * fyf - 0.8584073464102069 * Rci ^ 2 * fyw / 2 - Tw * Rci * fyw

                            Return Ht - (zpl / (Tw * fyw) + Rci + Tf)

                        Else

                            'BFlange entièrement comprimé + cong pl.tendu + Am pl.AN + Ymax
                            NwebEd_N1 = (0.8584073464102069 * Rci ^ 2 / 2 + Tw * Rci) * fyw
                            Aeff_Nul += NwebEd_N1
                            NwebEd -= NwebEd_N1

                            If NEd <= Aeff_Nul - NwebEd Then

                                'Comprimé
                                phi_c = 0
                                phi_t = Math.PI / 2
                                ' Lower-fillet bisection. Its bracket update runs the opposite way
                                ' to the upper one because the fillet lies on the other side of
                                ' the web.
                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                    NwebEd_N2 = Bf * Tf * fyf + 0.8584073464102069 * Rci ^ 2 / 2 * fyw + (Ht - 2 * Tf - Rci) * Tw * fyw
                                    NwebEd_N2 += Math.Sin(phi) * Rci * Tw * fyw
                                    NwebEd_N2 += 2 * Aconge * fyw

                                    Anet = NwebEd_max - NwebEd_N2
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_t = phi
                                    Else
                                        phi_c = phi
                                    End If
                                Loop

                                ' Result between Tf, at phi = π/2, and Tf + Rci, at phi = 0.
                                Return Tf + Rci - Rci * Math.Sin(phi)


                            Else

                                ' Axis in the Bf flange. Example, NEd = 5000: (7040 - 5000)/2/200
                                ' = 5.1, inside the flange of thickness 10.
                                Return (NwebEd_max - NEd) / 2 / (Bf * fyf)

                            End If

                        End If

                    End If

                End If

            End If

        Else

            ' Negative moment: the end positions swap, the walk starts from the full flange Bf,
            ' and the tests use ≥ while running from tension downward.
            If NEd <= -NwebEd_max Then

                'MEd < 0 et NEd Compression maximal
                '#####################################################

                Return 0

            ElseIf NEd >= NwebEd_max Then

                'MEd < 0 et NEd Traction maximal
                '#####################################################

                Return Ht

            End If

            'Des - > traction sur semelle sup
            NwebEd = Bf * Tf * fyf
            ' In this walk the full flange is crossed first; beff appears only in the last zone.
            Aeff_Nul = NwebEd_max - NwebEd

            If NEd >= Aeff_Nul - NwebEd Then

                ' Example, NEd = 5000 with the 7040 section: 400 - 2040/400 = 394.9, the mirror of
                ' the positive-moment case.
                Return Ht - (NwebEd_max - NEd) / (2 * Bf * fyf)

            Else

                'BFlange entièrement tendues + Am AN
                NwebEd_N1 = (0.8584073464102069 * Rci ^ 2 / 2 + Tw * Rci) * fyw
                NwebEd += NwebEd_N1
                Aeff_Nul -= NwebEd_N1

                If NEd >= Aeff_Nul - NwebEd Then

                    'BFlange AN + web et congé traction
                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Ac_min = Rci ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                        Ac_max = Rci ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                        'Af tendues + Am + Acg.AN
                        Anet = Bf * Tf * fyf
                        Anet += (1 - Math.Sin(phi)) * Rci * Tw * fyw
                        Anet += 2 * (Ac_min + Ac_max) * fyw

                        NwebEd_N2 = NwebEd_max - Anet
                        If NwebEd_N2 - Anet < NEd Then
                            phi_c = phi
                        Else
                            phi_t = phi
                        End If
                    Loop

                    Return Ht - Tf - Rci + Rci * Math.Sin(phi)


                Else

                    'web entièrement tendu
                    NwebEd_N1 = (Ht - 2 * Tf - 2 * Rci) * Tw * fyw
                    NwebEd += NwebEd_N1
                    Aeff_Nul -= NwebEd_N1

                    If NEd >= Aeff_Nul - NwebEd Then

                        zpl = (NwebEd_max - NEd) / 2 - Bf * Tf * fyf - 0.8584073464102069 * Rci ^ 2 * fyw / 2 - Tw * Rci * fyw

                        ' Flat web zone with the roles of tension and compression swapped relative
                        ' to the positive-moment branch.
                        Return Ht - (zpl / (Tw * fyw) + Rci + Tf)

                    Else

                        'BFlange tendues + Am tendus + Acg.AN
                        NwebEd_N1 = (0.8584073464102069 * Rci ^ 2 / 2 + Tw * Rci) * fyw
                        NwebEd += NwebEd_N1
                        Aeff_Nul -= NwebEd_N1

                        If NEd >= Aeff_Nul - NwebEd Then

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                Anet = Bf * Tf * fyf + 0.8584073464102069 * Rci ^ 2 / 2 * fyw + (Ht - 2 * Tf - Rci) * Tw * fyw
                                Anet += Math.Sin(phi) * Rci * Tw * fyw
                                Anet += 2 * Aconge * fyw

                                NwebEd_N2 = NwebEd_max - Anet

                                If NwebEd_N2 - Anet > NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If

                            Loop

                            Return Tf + Rci - Rci * Math.Sin(phi)

                        Else

                            ' Last zone, inside the beff flange, solved directly.
                            Return (NwebEd_max + NEd) / 2 / (beff * fyf)

                        End If

                    End If

                End If

            End If

        End If
    End Function

    ''' <summary>
    ''' Weak-axis finder. The axis position runs across the width, from one flange tip (0) to the
    ''' other (Bf). Both flanges are crossed together, so flange zones carry 2·Tf per unit width,
    ''' and the web with its fillets forms a middle band from Bf/2 - Tw/2 - Rci to Bf/2 + Tw/2 +
    ''' Rci. No effective flange width is taken.
    ''' </summary>
    Private Function CalculyANP(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim Aconge As Double
        Dim phi As Double = 0
        Dim phi_t As Double, phi_c As Double
        Dim NwebEd_N1 As Double, Aeff_Nul As Double, NwebEd_N2 As Double
        Dim NwebEd_max As Double, NwebEd As Double, Anet As Double

        Dim Rci As Double = Rc
        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rci = 0

        '*** Calcul de Ay et Am
        NwebEd_max = 2 * Bf * Tf * fyf

        NwebEd_max += (Ht - 2 * Tf) * Tw * fyw

        NwebEd_max += 0.8584073464102069 * Rci ^ 2 * fyw

        Dim zpl As Double

        If MEd > 0 Then

            If NEd <= -NwebEd_max Then

                'MEd > 0 et NEd Compression maximal
                '#####################################################

                Return Bf

            ElseIf NEd >= NwebEd_max Then

                'MEd > 0 et NEd Traction maximal
                '#####################################################

                Return 0

            Else

                '*** MEd > 0 et NEd non maximal

                Aeff_Nul = (Bf - Tw - 2 * Rci) * Tf * fyf
                ' First zone: the flange parts beyond the band, (Bf - Tw - 2Rci)·Tf from the two
                ' flanges on one side. In the example this is 1920 out of 7040.
                NwebEd = NwebEd_max - Aeff_Nul


                If NEd <= Aeff_Nul - NwebEd Then

                    ' Example, NEd = -5000: 200 - 2040/(4·10) = 149, outside the band that ends at
                    ' 104.
                    Return Bf - (NwebEd_max + NEd) / (4 * Tf * fyf)

                Else
                    'Flange AN + web entièrement tendu
                    NwebEd_N1 = 0.8584073464102069 * Rci ^ 2 / 2 * fyw + 2 * Tf * Rci * fyf
                    Aeff_Nul += NwebEd_N1
                    NwebEd -= NwebEd_N1

                    If NEd <= Aeff_Nul - NwebEd Then
                        'Flange AN + web et congé compression

                        phi_c = 0
                        phi_t = Math.PI / 2

                        Do While phi_t - phi_c > 0.0003141592653589793

                            phi = (phi_c + phi_t) / 2

                            Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                            'Flange totalement comprimée + web comprimé + Acg.AN
                            NwebEd_N2 = (Bf - Tw - 2 * Rci) * Tf * fyf
                            NwebEd_N2 += 2 * Math.Sin(phi) * Rci * Tf * fyf
                            NwebEd_N2 += 2 * Aconge * fyw

                            Anet = NwebEd_max - NwebEd_N2
                            If NwebEd_N2 - Anet > NEd Then
                                phi_t = phi
                            Else
                                phi_c = phi
                            End If
                        Loop

                        ' Result between Bf/2 + Tw/2, at phi = π/2, and that value plus Rci, at
                        ' phi = 0.
                        Return Bf / 2 + Tw / 2 + Rci - Rci * Math.Sin(phi)


                    Else

                        'Web entièrement tendu
                        NwebEd_N1 = (2 * Tf * Tw) * fyf + (Ht - 2 * Tf) * Tw * fyw
                        Aeff_Nul += NwebEd_N1
                        NwebEd -= NwebEd_N1


                        If NEd <= Aeff_Nul - NwebEd Then

                            zpl = (NEd + NwebEd_max) / 2 - (Bf - Tw) * Tf * fyf - 0.8584073464102069 * Rci ^ 2 * fyw / 2

                            ' Band zone: zpl is the balance force beyond the outer flange parts,
                            ' divided by the band's force per unit width, which is two flange
                            ' thicknesses plus the web height. Example, NEd = 0: zpl = 3520 - 1920
                            ' = 1600 and 104 - 1600/400 = 100, the centre.
                            Return Bf / 2 + Tw / 2 - zpl / (2 * Tf * fyf + (Ht - 2 * Tf) * fyw)

                        Else

                            NwebEd_N1 = 0.8584073464102069 * Rci ^ 2 / 2 * fyw + 2 * Tf * Rci * fyf
                            Aeff_Nul += NwebEd_N1
                            NwebEd -= NwebEd_N1

                            If NEd <= Aeff_Nul - NwebEd Then

                                phi_c = 0
                                phi_t = Math.PI / 2
                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                    Anet = (Bf - Tw - 2 * Rci) * Tf * fyf
                                    Anet += 2 * Math.Sin(phi) * Rci * Tf * fyf
                                    Anet += 2 * Aconge * fyw

                                    NwebEd_N2 = NwebEd_max - Anet
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_c = phi
                                    Else
                                        phi_t = phi
                                    End If
                                Loop

                                Return Bf / 2 - Tw / 2 - Rci + Rci * Math.Sin(phi)

                            Else

                                ' Far flange parts, solved directly; the factor 4·Tf covers the
                                ' two flanges on each side.
                                Return (NwebEd_max - NEd) / 4 / (Tf * fyf)

                            End If

                        End If

                    End If

                End If

            End If

        Else

            If NEd <= -NwebEd_max Then

                'MEd < 0 et NEd Compression maximal
                '#####################################################

                Return 0

            ElseIf NEd >= NwebEd_max Then

                'MEd < 0 et NEd Traction maximal
                '#####################################################

                Return Bf

            End If

            ' Negative moment: the same zones with the comparisons reversed, starting from the
            ' flange parts beyond the band.
            NwebEd = (Bf - Tw - 2 * Rci) * Tf * fyf
            Aeff_Nul = NwebEd_max - NwebEd

            If NEd >= Aeff_Nul - NwebEd Then

                Return Bf - (NwebEd_max - NEd) / (4 * Tf * fyf)


            Else
                NwebEd_N1 = 0.8584073464102069 * Rci ^ 2 / 2 * fyw + 2 * Tf * Rci * fyf
                NwebEd += NwebEd_N1
                Aeff_Nul -= NwebEd_N1

                If NEd >= Aeff_Nul - NwebEd Then

                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                        Anet = (Bf - Tw - 2 * Rci) * Tf * fyf
                        Anet += 2 * Math.Sin(phi) * Rci * Tf * fyf
                        Anet += 2 * Aconge * fyw
                        NwebEd_N2 = NwebEd_max - Anet
                        If NwebEd_N2 - Anet < NEd Then
                            phi_t = phi
                        Else
                            phi_c = phi
                        End If
                    Loop

                    Return Bf / 2 + Tw / 2 + Rci - Rci * Math.Sin(phi)


                Else

                    NwebEd_N1 = (2 * Tf * Tw) * fyf + (Ht - 2 * Tf) * Tw * fyw
                    NwebEd += NwebEd_N1
                    Aeff_Nul -= NwebEd_N1

                    If NEd >= Aeff_Nul - NwebEd Then

                        zpl = (NwebEd_max - NEd) / 2 - (Bf - Tw) * Tf * fyf - 0.8584073464102069 * Rci ^ 2 * fyw / 2

                        Return Bf / 2 + Tw / 2 - zpl / (2 * Tf * fyf + (Ht - 2 * Tf) * fyw)
                    Else

                        NwebEd_N1 = 0.8584073464102069 * Rci ^ 2 / 2 * fyw + 2 * Tf * Rci * fyf
                        NwebEd += NwebEd_N1
                        Aeff_Nul -= NwebEd_N1

                        If NEd >= Aeff_Nul - NwebEd Then

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Aconge = Rci ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                NwebEd_N2 = (Bf - Tw - 2 * Rci) * Tf * fyf
                                NwebEd_N2 += 2 * Math.Sin(phi) * Rci * Tf * fyf
                                NwebEd_N2 += 2 * Aconge * fyw

                                Anet = NwebEd_max - NwebEd_N2

                                If NwebEd_N2 - Anet < NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If

                            Loop

                            Return Bf / 2 - Tw / 2 - Rci + Rci * Math.Sin(phi)
                        Else

                            ' Last zone on the far side, solved directly.
                            Return (NwebEd_max + NEd) / 4 / (Tf * fyf)
                        End If

                    End If

                End If

            End If

        End If
    End Function

    ''' <summary>
    ''' Neutral-axis finder for square and rectangular tubes about y-y, on the 0 to H_HS axis. The
    ''' walk crosses the flange with its rounded outer corners, an inner corner, the webs, the other
    ''' inner corner and the other flange. Zones with a round edge are solved by bisection on the
    ''' arc angle; flat web zones are solved directly.
    ''' </summary>
    Private Function CalculzANP_HS(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim Ac_min As Double, Ac_max As Double, Aconge As Double
        Dim phi As Double = 0
        Dim phi_t As Double, phi_c As Double
        Dim NwebEd_N1 As Double, Aeff_Nul As Double, NwebEd_N2 As Double

        '*** Calcul de Ay et Am
        Dim NwebEd_max As Double = 2 * B * t * fyf

        NwebEd_max += 2 * (H_HS() - 2 * t) * t * fyw

        ' Corner terms: inner-corner material (Rint) counts at the web strength and the missing
        ' outer-corner material (Rext) at the flange strength, so NwebEd_max matches A_RHS when
        ' both strengths are equal.
        NwebEd_max = NwebEd_max + 0.8584073464102069 * Rint ^ 2 * fyw - 0.8584073464102069 * Rext ^ 2 * fyf

        Dim NwebEd As Double, Anet As Double, zpl As Double

        If MEd > 0 Then

            If NEd <= -NwebEd_max Then

                'MEd > 0 et NEd Compression maximal
                '#####################################################

                Return H_HS()

            ElseIf NEd >= NwebEd_max Then

                'MEd > 0 et NEd Traction maximal
                '#####################################################

                Return 0

            Else

                '*** MEd > 0 et NEd non maximal

                Aeff_Nul = (B * t - 0.8584073464102069 * Rext ^ 2 / 2) * fyf
                ' First boundary: one flange less half of its outer corner material.
                NwebEd = NwebEd_max - Aeff_Nul

                'Flange AN + web compression
                If NEd <= Aeff_Nul - NwebEd Then

                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                        Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                        'BFlange totalement comprimées + Am + Acg.AN
                        NwebEd_N2 = B * t * fyf
                        NwebEd_N2 -= 2 * (Ac_min + Ac_max) * fyf

                        Anet = NwebEd_max - NwebEd_N2
                        If NwebEd_N2 - Anet > NEd Then
                            phi_c = phi
                        Else
                            phi_t = phi
                        End If
                    Loop

                    ' Inside the flange band: the result lies between H_HS - Rext, at phi = 0, and
                    ' H_HS, at phi = π/2.
                    Return H_HS() - Rext + Rext * Math.Sin(phi)


                Else

                    'BFlange entièrement tendues + Am AN
                    NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                    Aeff_Nul += NwebEd_N1
                    NwebEd -= NwebEd_N1

                    If NEd <= Aeff_Nul - NwebEd Then

                        'BFlange AN + web et congé compression
                        phi_c = 0
                        phi_t = Math.PI / 2

                        Do While phi_t - phi_c > 0.0003141592653589793

                            phi = (phi_c + phi_t) / 2

                            Ac_min = Rint ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                            Ac_max = Rint ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                            'BFlange totalement comprimées + Am + Acg.AN
                            NwebEd_N2 = B * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf

                            NwebEd_N2 += (1 - Math.Sin(phi)) * Rint * t * fyw
                            NwebEd_N2 += 2 * (Ac_min + Ac_max) * fyw

                            Anet = NwebEd_max - NwebEd_N2
                            If NwebEd_N2 - Anet > NEd Then
                                phi_c = phi
                            Else
                                phi_t = phi
                            End If
                        Loop

                        ' Inner corner zone: the result lies between H_HS - t - Rint and H_HS - t.
                        Return H_HS() - t - Rint + Rint * Math.Sin(phi)


                    Else
                        'web entièrement comprimé

                        'BFlange comprimé + Am tendu
                        NwebEd_N1 = (H_HS() - 2 * t - 2 * Rint) * t * fyw
                        Aeff_Nul += NwebEd_N1
                        NwebEd -= NwebEd_N1

                        If NEd <= Aeff_Nul - NwebEd Then

                            'BFlange + Am AN + souscongé compression
                            zpl = (NEd + NwebEd_max) / 2 - (B * t * fyf - 0.8584073464102069 * Rext ^ 2 * fyf / 2 + t * Rint * fyw + 0.8584073464102069 * Rint ^ 2 * fyw / 2)

                            ' Flat web zone, solved directly from the balance force zpl.
                            Return H_HS() - (zpl / (t * fyw) + Rint + t)

                        Else

                            'BFlange entièrement comprimé + cong pl.tendu + Am pl.AN + Ymax
                            NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                            Aeff_Nul += NwebEd_N1
                            NwebEd -= NwebEd_N1

                            If NEd <= Aeff_Nul - NwebEd Then

                                'Comprimé
                                phi_c = 0
                                phi_t = Math.PI / 2
                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Aconge = Rint ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                    NwebEd_N2 = B * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf + 0.8584073464102069 * Rint ^ 2 / 2 * fyw + (H_HS() - 2 * t - Rint) * t * fyw
                                    NwebEd_N2 += Math.Sin(phi) * Rint * t * fyw
                                    NwebEd_N2 += 2 * Aconge * fyw

                                    Anet = NwebEd_max - NwebEd_N2
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_t = phi
                                    Else
                                        phi_c = phi
                                    End If
                                Loop

                                ' Lower inner corner zone: the result lies between t, at phi =
                                ' π/2, and t + Rint.
                                Return t + Rint - Rint * Math.Sin(phi)

                            Else

                                'Essai BFlange entièrement comprimé + cong pl.tendu + Am pl.AN + Ymax
                                phi_c = 0
                                phi_t = Math.PI / 2

                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                                    Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                                    Anet = B * t * fyf
                                    Anet -= 2 * (Ac_min + Ac_max) * fyf

                                    NwebEd_N2 = NwebEd_max - Anet
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_t = phi
                                    Else
                                        phi_c = phi
                                    End If
                                Loop

                                ' Lower flange zone: the result lies between 0 and Rext.
                                Return Rext - Rext * Math.Sin(phi)

                            End If

                        End If

                    End If

                End If

            End If

        Else

            ' Negative moment: the end positions swap and the comparisons switch to ≥.
            If NEd <= -NwebEd_max Then

                'MEd < 0 et NEd Compression maximal
                '#####################################################

                Return 0

            ElseIf NEd >= NwebEd_max Then

                'MEd < 0 et NEd Traction maximal
                '#####################################################

                Return H_HS()

            End If

            'Des - > traction sur semelle sup
            NwebEd = B * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf
            ' The walk starts from the flange less half of its outer corner material.
            Aeff_Nul = NwebEd_max - NwebEd

            If NEd >= Aeff_Nul - NwebEd Then

                phi_c = 0
                phi_t = Math.PI / 2

                Do While phi_t - phi_c > 0.0003141592653589793

                    phi = (phi_c + phi_t) / 2

                    Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                    Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                    Anet = B * t * fyf
                    Anet -= 2 * (Ac_min + Ac_max) * fyf

                    NwebEd_N2 = NwebEd_max - Anet
                    If NwebEd_N2 - Anet < NEd Then
                        phi_c = phi
                    Else
                        phi_t = phi
                    End If
                Loop

                Return H_HS() - t - Rext + Rext * Math.Sin(phi)

            Else

                'Bflange entièrement tendues + Am AN
                NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                NwebEd += NwebEd_N1
                Aeff_Nul -= NwebEd_N1

                If NEd >= Aeff_Nul - NwebEd Then
                    'BFlange et web entièrement tendues + congé comprimé
                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Ac_min = Rint ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                        Ac_max = Rint ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                        'BFlange totalement tendues + Am + Acg.AN
                        Anet = B * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf

                        Anet += (1 - Math.Sin(phi)) * Rint * t * fyw
                        Anet += 2 * (Ac_min + Ac_max) * fyw
                        NwebEd_N2 = NwebEd_max - Anet

                        If NwebEd_N2 - Anet < NEd Then
                            phi_c = phi
                        Else
                            phi_t = phi
                        End If
                    Loop

                    Return H_HS() - t - Rint + Rint * Math.Sin(phi)

                Else

                    'Web entièrement tendu
                    NwebEd_N1 = (H_HS() - 2 * t - 2 * Rint) * t * fyw
                    NwebEd += NwebEd_N1
                    Aeff_Nul -= NwebEd_N1


                    If NEd >= Aeff_Nul - NwebEd Then

                        zpl = (NwebEd_max - NEd) / 2 - (B * t * fyf - 0.8584073464102069 * Rext ^ 2 * fyf / 2 + 0.8584073464102069 * Rint ^ 2 * fyw / 2 + t * Rint * fyw)

                        Return H_HS() - (zpl / (t * fyw) + Rint + t)

                    Else

                        'BFlange tendues + Am tendus + Acg.AN
                        NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                        NwebEd += NwebEd_N1
                        Aeff_Nul -= NwebEd_N1

                        If NEd >= Aeff_Nul - NwebEd Then

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Aconge = Rint ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                Anet = B * t * fyf + 0.8584073464102069 * Rext ^ 2 / 2 * fyf + 0.8584073464102069 * Rint ^ 2 / 2 * fyw + (H_HS() - 2 * t - Rint) * t * fyw
                                Anet += Math.Sin(phi) * Rint * t * fyw
                                Anet += 2 * Aconge * fyw

                                NwebEd_N2 = NwebEd_max - Anet

                                If NwebEd_N2 - Anet > NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If

                            Loop

                            Return t + Rint - Rint * Math.Sin(phi)

                        Else

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                                Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                                NwebEd_N2 = B * t * fyf
                                NwebEd_N2 -= 2 * (Ac_min + Ac_max) * fyf

                                Anet = NwebEd_max - NwebEd_N2
                                If NwebEd_N2 - Anet > NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If
                            Loop

                            Return Rext - Rext * Math.Sin(phi)

                        End If

                    End If

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' The same finder about z-z, with H_HS and B swapping roles, so the walk runs across the width
    ''' from 0 to B.
    ''' </summary>
    Private Function CalculyANP_HS(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim Ac_min As Double, Ac_max As Double, Aconge As Double
        Dim phi As Double = 0
        Dim phi_t As Double, phi_c As Double
        Dim NwebEd_N1 As Double, Aeff_Nul As Double, NwebEd_N2 As Double

        '*** Calcul de Ay et Am
        Dim NwebEd_max As Double = 2 * H_HS() * t * fyf

        NwebEd_max += 2 * (B - 2 * t) * t * fyw

        ' Full plastic axial force as in the y-y finder; only the labels of the sides change.
        NwebEd_max = NwebEd_max + 0.8584073464102069 * Rint ^ 2 * fyw - 0.8584073464102069 * Rext ^ 2 * fyf

        Dim NwebEd As Double, Anet As Double, zpl As Double

        If MEd > 0 Then

            If NEd <= -NwebEd_max Then

                'MEd > 0 et NEd Compression maximal
                '#####################################################

                Return B

            ElseIf NEd >= NwebEd_max Then

                'MEd > 0 et NEd Traction maximal
                '#####################################################

                Return 0

            Else

                '*** MEd > 0 et NEd non maximal

                Aeff_Nul = (H_HS() * t - 0.8584073464102069 * Rext ^ 2 / 2) * fyf
                NwebEd = NwebEd_max - Aeff_Nul


                If NEd <= Aeff_Nul - NwebEd Then

                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                        Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                        'BFlange totalement comprimées + Am + Acg.AN
                        NwebEd_N2 = H_HS() * t * fyf
                        NwebEd_N2 -= 2 * (Ac_min + Ac_max) * fyf

                        Anet = NwebEd_max - NwebEd_N2
                        If NwebEd_N2 - Anet > NEd Then
                            phi_c = phi
                        Else
                            phi_t = phi
                        End If
                    Loop

                    ' Result between B - Rext and B.
                    Return B - Rext + Rext * Math.Sin(phi)

                Else

                    'BFlange entièrement tendues + Am AN
                    NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                    Aeff_Nul += NwebEd_N1
                    NwebEd -= NwebEd_N1

                    If NEd <= Aeff_Nul - NwebEd Then

                        'BFlange AN + web et congé compression
                        phi_c = 0
                        phi_t = Math.PI / 2

                        Do While phi_t - phi_c > 0.0003141592653589793

                            phi = (phi_c + phi_t) / 2

                            Ac_min = Rint ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                            Ac_max = Rint ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                            'BFlange totalement comprimées + Am + Acg.AN
                            NwebEd_N2 = H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf

                            NwebEd_N2 += (1 - Math.Sin(phi)) * Rint * t * fyw
                            NwebEd_N2 += 2 * (Ac_min + Ac_max) * fyw

                            Anet = NwebEd_max - NwebEd_N2
                            If NwebEd_N2 - Anet > NEd Then
                                phi_c = phi
                            Else
                                phi_t = phi
                            End If
                        Loop

                        Return B - t - Rint + Rint * Math.Sin(phi)


                    Else
                        'web entièrement comprimé

                        'BFlange comprimé + Am tendu
                        NwebEd_N1 = (B - 2 * t - 2 * Rint) * t * fyw
                        Aeff_Nul += NwebEd_N1
                        NwebEd -= NwebEd_N1

                        If NEd <= Aeff_Nul - NwebEd Then

                            'BFlange + Am AN + souscongé compression
                            zpl = (NEd + NwebEd_max) / 2 - (H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 * fyf / 2 + t * Rint * fyw + 0.8584073464102069 * Rint ^ 2 * fyw / 2)

                            ' Flat zone, solved directly across the width.
                            Return B - (zpl / (t * fyw) + Rint + t)

                        Else

                            'BFlange entièrement comprimé + cong pl.tendu + Am pl.AN + Ymax
                            NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                            Aeff_Nul += NwebEd_N1
                            NwebEd -= NwebEd_N1

                            If NEd <= Aeff_Nul - NwebEd Then

                                'Comprimé
                                phi_c = 0
                                phi_t = Math.PI / 2
                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Aconge = Rint ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                    NwebEd_N2 = H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf + 0.8584073464102069 * Rint ^ 2 / 2 * fyw + (B - 2 * t - Rint) * t * fyw
                                    NwebEd_N2 += Math.Sin(phi) * Rint * t * fyw
                                    NwebEd_N2 += 2 * Aconge * fyw

                                    Anet = NwebEd_max - NwebEd_N2
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_t = phi
                                    Else
                                        phi_c = phi
                                    End If
                                Loop

                                Return t + Rint - Rint * Math.Sin(phi)

                            Else

                                'Essai BFlange entièrement comprimé + cong pl.tendu + Am pl.AN + Ymax
                                phi_c = 0
                                phi_t = Math.PI / 2

                                Do While phi_t - phi_c > 0.0003141592653589793

                                    phi = (phi_c + phi_t) / 2

                                    Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                                    Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                                    Anet = H_HS() * t * fyf
                                    Anet -= 2 * (Ac_min + Ac_max) * fyf

                                    NwebEd_N2 = NwebEd_max - Anet
                                    If NwebEd_N2 - Anet > NEd Then
                                        phi_t = phi
                                    Else
                                        phi_c = phi
                                    End If
                                Loop

                                Return Rext - Rext * Math.Sin(phi)

                            End If

                        End If

                    End If

                End If

            End If

        Else

            If NEd <= -NwebEd_max Then

                'MEd < 0 et NEd Compression maximal
                '#####################################################

                Return 0

            ElseIf NEd >= NwebEd_max Then

                'MEd < 0 et NEd Traction maximal
                '#####################################################

                Return B

            End If

            ' Negative moment, starting from the flange along the depth less half of its outer
            ' corner material.
            NwebEd = H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf
            Aeff_Nul = NwebEd_max - NwebEd

            If NEd >= Aeff_Nul - NwebEd Then

                phi_c = 0
                phi_t = Math.PI / 2

                Do While phi_t - phi_c > 0.0003141592653589793

                    phi = (phi_c + phi_t) / 2

                    Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                    Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                    Anet = H_HS() * t * fyf
                    Anet -= 2 * (Ac_min + Ac_max) * fyf

                    NwebEd_N2 = NwebEd_max - Anet
                    If NwebEd_N2 - Anet < NEd Then
                        phi_c = phi
                    Else
                        phi_t = phi
                    End If
                Loop

                Return B - t - Rext + Rext * Math.Sin(phi)

            Else

                'Bflange entièrement tendues + Am AN
                NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                NwebEd += NwebEd_N1
                Aeff_Nul -= NwebEd_N1

                If NEd >= Aeff_Nul - NwebEd Then
                    'BFlange et web entièrement tendues + congé comprimé

                    phi_c = 0
                    phi_t = Math.PI / 2

                    Do While phi_t - phi_c > 0.0003141592653589793

                        phi = (phi_c + phi_t) / 2

                        Ac_min = Rint ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                        Ac_max = Rint ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                        'BFlange totalement tendues + Am + Acg.AN
                        Anet = H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 / 2 * fyf

                        Anet += (1 - Math.Sin(phi)) * Rint * t * fyw
                        Anet += 2 * (Ac_min + Ac_max) * fyw
                        NwebEd_N2 = NwebEd_max - Anet

                        If NwebEd_N2 - Anet < NEd Then
                            phi_c = phi
                        Else
                            phi_t = phi
                        End If
                    Loop

                    Return B - t - Rint + Rint * Math.Sin(phi)


                Else

                    'Web entièrement tendu
                    NwebEd_N1 = (B - 2 * t - 2 * Rint) * t * fyw
                    NwebEd += NwebEd_N1
                    Aeff_Nul -= NwebEd_N1

                    If NEd >= Aeff_Nul - NwebEd Then

                        zpl = (NwebEd_max - NEd) / 2 - (H_HS() * t * fyf - 0.8584073464102069 * Rext ^ 2 * fyf / 2 + 0.8584073464102069 * Rint ^ 2 * fyw / 2 + t * Rint * fyw)

                        Return B - (zpl / (t * fyw) + Rint + t)

                    Else

                        'BFlange tendues + Am tendus + Acg.AN
                        NwebEd_N1 = (0.8584073464102069 * Rint ^ 2 / 2 + t * Rint) * fyw
                        NwebEd += NwebEd_N1
                        Aeff_Nul -= NwebEd_N1

                        If NEd >= Aeff_Nul - NwebEd Then

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Aconge = Rint ^ 2 * (Math.Sin(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 2 * phi)

                                Anet = H_HS() * t * fyf + 0.8584073464102069 * Rext ^ 2 / 2 * fyf + 0.8584073464102069 * Rint ^ 2 / 2 * fyw + (B - 2 * t - Rint) * t * fyw
                                Anet += Math.Sin(phi) * Rint * t * fyw
                                Anet += 2 * Aconge * fyw

                                NwebEd_N2 = NwebEd_max - Anet

                                If NwebEd_N2 - Anet > NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If

                            Loop

                            Return t + Rint - Rint * Math.Sin(phi)

                        Else

                            phi_c = 0
                            phi_t = Math.PI / 2

                            Do While phi_t - phi_c > 0.0003141592653589793

                                phi = (phi_c + phi_t) / 2

                                Ac_min = Rext ^ 2 * (1 - Math.Cos(phi)) * (1 - Math.Sin(phi))
                                Ac_max = Rext ^ 2 * (Math.Cos(phi) - 1 / 2 * Math.Sin(phi) * Math.Cos(phi) - 1 / 4 * (Math.PI - 2 * phi))

                                NwebEd_N2 = H_HS() * t * fyf
                                NwebEd_N2 -= 2 * (Ac_min + Ac_max) * fyf

                                Anet = NwebEd_max - NwebEd_N2
                                If NwebEd_N2 - Anet > NEd Then
                                    phi_c = phi
                                Else
                                    phi_t = phi
                                End If
                            Loop

                            Return Rext - Rext * Math.Sin(phi)

                        End If


                    End If

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Plastic moment about y-y under axial force NEd. It takes the neutral-axis height from
    ''' CalculzANP, then adds each yielded zone's force times its lever from the bottom fibre:
    ''' positive above the axis, negative below. Finally it subtracts Sign(MEd)·NEd·Ht/2, which
    ''' moves the sum to mid-depth. beff is placed at the top flange for MEd ≥ 0 and at the bottom
    ''' flange otherwise.
    ''' </summary>
    Public Function CalculMply(ByVal fyf As Double, ByVal fyw As Double, ByVal beff As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim AconC, ItcC, hxi As Double
        Dim bmin As Double
        Dim bmax As Double
        Dim MplEd As Double

        Dim Rci As Double = Rc
        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rci = 0

        Dim zconG As Double
        Dim zpl As Double

        Dim zANP As Double = CalculzANP(fyf, fyw, beff, NEd, MEd)

        ' An axis at either end means NEd used up the full plastic force, so 0 is returned.
        If zANP <= 0 OrElse zANP >= Ht Then
            Return 0 'End
        End If

        ' Five cases by where zANP falls: top flange, upper root, web, lower root, bottom flange.
        ' Each case sums the same parts with signs set by their side of the axis.
        MplEd = 0

        ' bmax is the top flange width and bmin the bottom one.
        If MEd >= 0 Then
            bmax = beff
            bmin = Bf
        Else
            bmax = Bf
            bmin = beff
        End If

        'AN dans i ou j
        'Au dessus de l'AN

        If zANP > Ht - Tf Then

            '*** AN dans j

            'Moment / AN de l'aire j
            MplEd += (Ht - zANP) * bmax * fyf * (Ht + zANP) / 2 'AFj * z-zANP

            'Moment aire comprimée bf.zANP²
            MplEd -= (zANP - (Ht - Tf)) * bmax * fyf * (zANP + (Ht - Tf)) / 2

            'Moment de la section nette
            MplEd -= (Ht - 2 * Tf) * Tw * fyw * (Ht / 2)

            'Moment de l'arrondi
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Ht - Tf - 0.2233 * Rci)
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Tf + 0.2233 * Rci)

            'Moment semelle comprimé
            MplEd -= bmin * Tf * fyf * Tf / 2

        ElseIf zANP > Ht - Tf - Rci Then

            '*** AN dans i

            MplEd += bmax * Tf * fyf * (Ht - Tf / 2)

            ' The web from the axis up to the top flange, as a rectangle of area times mean lever.
            MplEd += (Ht - Tf - zANP) * Tw * fyw * (Ht - Tf + zANP) / 2       'Aire totale

            'arrondi*
            hxi = Math.Asin((zANP - (Ht - Tf - Rci)) / Rci)

            ' Inside a root, hxi is the arc angle at the axis height. AconC and zconG give the
            ' area and centroid of the root part on one side of the axis, ItcC the area of the
            ' remainder, and zpl the remainder's centroid, all measured from the root's centre.
            AconC = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rci ^ 2 / 2
            zconG = 0.3333 * Rci ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= AconC
            ItcC = 0.21460183660255172 * Rci ^ 2 - AconC
            zpl = Math.Pow(Rci, 3) / 6 - AconC * zconG
            zpl /= ItcC


            ' The two root parts sit on opposite sides of the axis, hence the opposite signs.
            MplEd += 2 * ItcC * fyw * (Ht - Tf - Rci + zpl)
            MplEd -= 2 * AconC * fyw * (Ht - Tf - Rci + zconG)

            'partie comprimé
            MplEd -= (zANP - Tf) * Tw * fyw * (zANP + Tf) / 2

            'ArrMoment semelle comprimé
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Tf + 0.2233 * Rci)

            'Moment semelle comprimé
            MplEd -= bmin * Tf * fyf * Tf / 2

        ElseIf zANP > Tf + Rci Then

            '*** AN dans l'âme

            'Moment / AN de l'aire j
            MplEd += bmax * Tf * fyf * (Ht - Tf / 2)

            'Moment / AN de la partie droite
            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Ht - Tf - 0.2233 * Rci)

            'Moment / AN de la partie gauche comprimée
            MplEd += (Ht - Tf - zANP) * Tw * fyw * (Ht - Tf + zANP) / 2

            'Moment / AN de la partie gauche tendue
            MplEd -= (zANP - Tf) * Tw * fyw * (zANP + Tf) / 2

            'ArrMoment semelle comprimé
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Tf + 0.2233 * Rci)

            'Moment semelle comprimé
            MplEd -= bmin * Tf * fyf * Tf / 2

        ElseIf zANP > Tf Then

            '*** ANP dans arrondi de l'âme

            'Moment / AN de l'aire j
            MplEd += bmax * Tf * fyf * (Ht - Tf / 2)

            'Moment / AN de la partie droite
            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Ht - Tf - 0.2233 * Rci)

            MplEd += (Ht - Tf - zANP) * Tw * fyw * (Ht - Tf + zANP) / 2

            ' The same root geometry for the lower root, measured down from Tf + Rci.
            hxi = Math.Asin((Tf + Rci - zANP) / Rci)

            AconC = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rci ^ 2 / 2
            zconG = 0.3333 * Rci ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= AconC
            ItcC = 0.21460183660255172 * Rci ^ 2 - AconC
            zpl = Math.Pow(Rci, 3) / 6 - AconC * zconG
            zpl /= ItcC

            MplEd += 2 * AconC * fyw * (Tf + Rci - zconG)
            MplEd -= 2 * ItcC * fyw * (Tf + Rci - zpl)

            MplEd -= (zANP - Tf) * Tw * fyw * (zANP + Tf) / 2

            'Moment semelle comprimé
            MplEd -= bmin * Tf * fyf * Tf / 2

        Else

            '*** AN en partie tendue

            MplEd += bmax * Tf * fyf * (Ht - Tf / 2)

            ' Axis below the web: the whole web and both roots are on the upper side.
            MplEd += (Ht - 2 * Tf) * Tw * fyw * (Ht / 2)
            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Ht - Tf - 0.2233 * Rci)
            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Tf + 0.2233 * Rci)
            MplEd += (Tf - zANP) * bmin * fyf * (Tf + zANP) / 2
            MplEd -= zANP * bmin * fyf * zANP / 2

        End If


        ' Example, welded 400×200×10×8, Rc 0, unit yield strength, beff 200. With NEd = 0 the axis
        ' is at 200 and the sum is 790,000 + 448,400 - 159,600 - 10,000 = 1,068,800. With NEd =
        ' -5000 the axis is at 394.9 in the top flange, the sum is -597,202, and adding 5000·200
        ' gives 402,798.
        Return MplEd - System.Math.Sign(MEd) * NEd * (Ht / 2)

    End Function

    ''' <summary>
    ''' Weak-axis counterpart using CalculyANP. The axis position runs across the width from 0 to
    ''' Bf, flange zones count both flanges (2·Tf), the web band has width Tw and height Ht - 2Tf,
    ''' and the final shift uses Bf/2. No effective flange width is taken.
    ''' </summary>
    Public Function CalculMplz(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim AconC, ItcC, hxi As Double
        Dim MplEd As Double

        Dim Rci As Double = Rc
        If TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rci = 0

        Dim zANP As Double = CalculyANP(fyf, fyw, NEd, MEd)

        ' An axis at either tip gives 0, as in CalculMply.
        If zANP <= 0 OrElse zANP >= Bf Then
            Return 0 'End
        End If

        MplEd = 0

        Dim zconG As Double
        Dim zpl As Double

        'AN dans i ou j
        'Au dessus de l'AN

        If zANP > Bf / 2 + Tw / 2 + Rci Then

            '*** AN dans j

            'Moment / AN de l'aire j
            MplEd += 2 * (Bf - zANP) * Tf * fyf * (Bf + zANP) / 2 'AFj * z-zANP

            'Moment aire comprimée bf.zANP²
            MplEd -= 2 * zANP * Tf * fyf * zANP / 2

            'Moment de la section nette
            MplEd -= (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)

            'Moment de l'arrondi
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * Rci)
            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * Rci)

        ElseIf zANP > Bf / 2 + Tw / 2 Then

            '*** AN dans l'arrondi de la semelle

            'Moment / AN de l'aire j
            MplEd += 2 * (Bf - zANP) * Tf * fyf * (Bf + zANP) / 2     'AFj * z-zANP

            MplEd -= 2 * zANP * Tf * fyf * zANP / 2   'Aire cg.AN

            'arrondi*
            hxi = Math.Asin((Bf / 2 + Tw / 2 + Rci - zANP) / Rci)

            AconC = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rci ^ 2 / 2

            zconG = 0.3333 * Rci ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= AconC

            ItcC = 0.21460183660255172 * Rci ^ 2 - AconC

            zpl = Math.Pow(Rci, 3) / 6 - AconC * zconG
            zpl /= ItcC

            MplEd += 2 * AconC * fyw * (Bf / 2 + Tw / 2 + Rci - zconG)
            MplEd -= 2 * ItcC * fyw * (Bf / 2 + Tw / 2 + Rci - zpl)

            MplEd -= Tw * (Ht - 2 * Tf) * fyw * Bf / 2

            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * Rci)

        ElseIf zANP > Bf / 2 - Tw / 2 Then

            '*** AN dans la partie comprimée de l'âme

            'Moment / AN de l'aire j
            MplEd += 2 * (Bf - zANP) * Tf * fyf * (Bf + zANP) / 2     'AFj * z-zANP

            MplEd -= 2 * zANP * Tf * fyf * zANP / 2   'Aire cg.AN

            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * Rci)

            ' The band split by the axis, with the part beyond the axis positive and the part
            ' before it negative.
            MplEd += (Bf / 2 + Tw / 2 - zANP) * (Ht - 2 * Tf) * fyw * (zANP + (Bf / 2 + Tw / 2)) / 2
            MplEd -= (zANP - (Bf / 2 - Tw / 2)) * (Ht - 2 * Tf) * fyw * (zANP + (Bf / 2 - Tw / 2)) / 2

            MplEd -= 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * Rci)

        ElseIf zANP > Bf / 2 - Tw / 2 - Rci Then

            '*** AN dans l'arrondi de l'âme

            'Moment / AN de l'aire j
            MplEd += 2 * (Bf - zANP) * Tf * fyf * (Bf + zANP) / 2     'AFj * z-zANP

            MplEd -= 2 * zANP * Tf * fyf * zANP / 2   'Aire cg.AN

            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * Rci)

            MplEd += (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)

            'arrondi*
            hxi = Math.Asin((zANP - (Bf / 2 - Tw / 2 - Rci)) / Rci)

            AconC = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rci ^ 2 / 2

            zconG = 0.3333 * Rci ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= AconC

            ItcC = 0.21460183660255172 * Rci ^ 2 - AconC

            zpl = Math.Pow(Rci, 3) / 6 - AconC * zconG
            zpl /= ItcC

            ' Lower root part in the band, measured from Bf/2 - Tw/2 - Rci.
            MplEd += 2 * ItcC * fyw * (Bf / 2 - Tw / 2 - Rci + zpl)
            MplEd -= 2 * AconC * fyw * (Bf / 2 - Tw / 2 - Rci + zconG)

        Else

            '*** AN dans la semelle tendue

            'Moment / AN de l'aire j
            MplEd += 2 * (Bf - zANP) * Tf * fyf * (Bf + zANP) / 2     'AFj * z-zANP

            MplEd -= 2 * zANP * Tf * fyf * zANP / 2   'Aire cg.AN

            MplEd += (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)

            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * Rci)

            MplEd += 0.42920367320510344 * Rci ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * Rci)

        End If


        ' Example, 400×200×10×8, unit yield strength, NEd = 0: the axis is at 100 in the web band,
        ' and 300,000 - 100,000 + 155,040 - 148,960 = 206,080, the Wplz value.
        Return MplEd - System.Math.Sign(MEd) * NEd * (Bf / 2)

    End Function

    ''' <summary>
    ''' Plastic moment of a square or rectangular tube about y-y, using the same scheme as
    ''' CalculMply. The axis comes from CalculzANP_HS, zone forces are multiplied by their levers
    ''' from the bottom fibre, and the sum is finally shifted by NEd·H_HS/2. Rounded corners enter
    ''' as arc segments: outer ones on Rext at the flange strength, inner ones on Rint at the web
    ''' strength.
    ''' </summary>
    Public Function CalculMply_HS(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim ai1, ai2, hxi As Double
        Dim MplEd As Double
        Dim zconG As Double
        Dim zpl As Double

        Dim zANP As Double = CalculzANP_HS(fyf, fyw, NEd, MEd)

        ' An axis at either end gives 0.
        If zANP <= 0 OrElse zANP >= H_HS() Then
            Return 0 'End
        End If

        MplEd = 0

        If zANP > H_HS() - t Then

            '*** AN dans j

            'Moment / AN de l'aire j
            MplEd += (H_HS() - zANP) * B * fyf * (H_HS() + zANP) / 2

            'Moment aire comprimée bf.zANP²
            MplEd -= (zANP - (H_HS() - t)) * B * fyf * (zANP + (H_HS() - t)) / 2

            'Moment de l'arrondi
            hxi = Math.Asin((zANP - (H_HS() - Rext)) / Rext)

            ' Axis within the outer corner height of the top flange: the corner arc is split at
            ' the axis with the same area and centroid expressions used for I-section roots.
            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rext ^ 2 / 2
            zconG = 0.3333 * Rext ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rext ^ 2 - ai1
            zpl = Math.Pow(Rext, 3) / 6 - ai1 * zconG
            zpl /= ai2

            ' The corner material missing beyond the arc on each side of the axis is removed with
            ' the sign of its side.
            MplEd -= 2 * ai2 * fyf * (H_HS() - Rext + zpl)
            MplEd += 2 * ai1 * fyf * (H_HS() - Rext + zconG)

            'Moment / AN de l'âme (Axi + Aw2)

            'Axi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (H_HS() - t - 0.2233 * Rint)

            'Aw2
            MplEd -= (H_HS() - 2 * t) * t * fyw * (H_HS() / 2)

            'Arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= B * t * fyf * t / 2

            ' Correction for the missing outer-corner material of the lower flange.
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > H_HS() - t - Rint Then

            '*** AN dans i

            '*** Mauxj: Moment / AN de l'aire j
            MplEd += B * t * fyf * (H_HS() - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (H_HS() - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (H_HS() - t - 0.2233 * Rint)


            '*** Mauxi: Moment / An de l'aire i (V2)
            'Partie comprimée aire totale
            MplEd += (H_HS() - t - zANP) * t * fyw * (H_HS() - t + zANP) / 2

            'Moment de la partie comprimée par rapport à l'axe neutre
            hxi = Math.Asin((zANP - (H_HS() - t - Rint)) / Rint)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rint ^ 2 / 2
            zconG = 0.3333 * Rint ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rint ^ 2 - ai1
            zpl = Math.Pow(Rint, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd += 2 * ai2 * fyw * (H_HS() - t - Rint + zpl)
            MplEd -= 2 * ai1 * fyw * (H_HS() - t - Rint + zconG)


            'Partie tendue aire totale
            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= B * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > t + Rint Then

            '*** AN dans âme droite

            'Moment / AN de l'aire j
            MplEd += B * t * fyf * (H_HS() - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (H_HS() - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (H_HS() - t - 0.2233 * Rint)

            'Moment / An
            'Partie comprimée aire totale
            MplEd += (H_HS() - t - zANP) * t * fyw * (H_HS() - t + zANP) / 2

            'Partie tendue aire totale
            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= B * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > t Then

            '*** AN dans l'arrondi

            MplEd += B * t * fyf * (H_HS() - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (H_HS() - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (H_HS() - t - 0.2233 * Rint)

            MplEd += (H_HS() - t - zANP) * t * fyw * (H_HS() - t + zANP) / 2

            hxi = Math.Asin((t + Rint - zANP) / Rint)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rint ^ 2 / 2
            zconG = 0.3333 * Rint ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rint ^ 2 - ai1
            zpl = Math.Pow(Rint, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd += 2 * ai1 * fyw * (t + Rint - zconG)
            MplEd -= 2 * ai2 * fyw * (t + Rint - zpl)

            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'Semelle tendue et semelle comprimée
            MplEd -= B * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        Else

            '*** AN dans la partie tendue de l'âme droite

            'Moment / AN de l'aire j
            MplEd += B * t * fyf * (H_HS() - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (H_HS() - 0.2233 * Rext)

            ' Axis in the lower flange: both webs and all inner corners are on the upper side.
            MplEd += (H_HS() - 2 * t) * t * fyw * (H_HS() / 2)

            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (H_HS() - t - 0.2233 * Rint)

            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            MplEd += (t - zANP) * B * fyf * (t + zANP) / 2
            MplEd -= zANP * B * fyf * zANP / 2

            ' The lower outer corner arc, cut at the axis height measured from the bottom fibre.
            hxi = Math.Asin((Rext - zANP) / Rext)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rext ^ 2 / 2
            zconG = 0.3333 * Rext ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rext ^ 2 - ai1
            zpl = Math.Pow(Rext, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd -= 2 * ai1 * fyf * (Rext - zconG)
            MplEd += 2 * ai2 * fyf * (Rext - zpl)

        End If

        ' Shift to mid-depth, as in CalculMply.
        Return MplEd - System.Math.Sign(MEd) * NEd * (H_HS() / 2)

    End Function

    ''' <summary>
    ''' The same moment about z-z using CalculyANP_HS. B takes the role of the depth and H_HS the
    ''' flange length, and the final shift uses B/2.
    ''' </summary>
    Public Function CalculMplz_HS(ByVal fyf As Double, ByVal fyw As Double, ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim ai1, ai2, hxi As Double
        Dim MplEd As Double
        Dim zconG As Double
        Dim zpl As Double

        Dim zANP As Double = CalculyANP_HS(fyf, fyw, NEd, MEd)

        ' An axis at either side gives 0.
        If zANP <= 0 OrElse zANP >= B Then
            Return 0 'End
        End If

        MplEd = 0

        If zANP > B - t Then

            '*** AN dans j

            'Moment / AN de l'aire j
            MplEd += (B - zANP) * H_HS() * fyf * (B + zANP) / 2

            'Moment aire comprimée bf.zANP²
            MplEd -= (zANP - (B - t)) * H_HS() * fyf * (zANP + (B - t)) / 2

            'Moment de l'arrondi
            hxi = Math.Asin((zANP - (B - Rext)) / Rext)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rext ^ 2 / 2
            zconG = 0.3333 * Rext ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rext ^ 2 - ai1
            zpl = Math.Pow(Rext, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd -= 2 * ai2 * fyf * (B - Rext + zpl)
            MplEd += 2 * ai1 * fyf * (B - Rext + zconG)


            'Moment / AN de l'âme (Axi + Aw2)

            'Axi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (B - t - 0.2233 * Rint)

            'Aw2
            MplEd -= (B - 2 * t) * t * fyw * (B / 2)

            'Arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= H_HS() * t * fyf * t / 2

            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > B - t - Rint Then

            '*** AN dans i

            '*** Mauxj: Moment / AN de l'aire j
            MplEd += H_HS() * t * fyf * (B - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (B - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (B - t - 0.2233 * Rint)


            '*** Mauxi: Moment / An de l'aire i (V2)
            'Partie comprimée aire totale
            MplEd += (B - t - zANP) * t * fyw * (B - t + zANP) / 2

            'Moment de la partie comprimée par rapport à l'axe neutre
            hxi = Math.Asin((zANP - (B - t - Rint)) / Rint)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rint ^ 2 / 2
            zconG = 0.3333 * Rint ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rint ^ 2 - ai1
            zpl = Math.Pow(Rint, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd += 2 * ai2 * fyw * (B - t - Rint + zpl)
            MplEd -= 2 * ai1 * fyw * (B - t - Rint + zconG)


            'Partie tendue aire totale
            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= H_HS() * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > t + Rint Then

            '*** AN dans âme droite

            'Moment / AN de l'aire j
            MplEd += H_HS() * t * fyf * (B - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (B - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (B - t - 0.2233 * Rint)

            'Moment / An
            'Partie comprimée aire totale
            MplEd += (B - t - zANP) * t * fyw * (B - t + zANP) / 2

            'Partie tendue aire totale
            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'arrondi
            MplEd -= 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            'Semelle tendue et semelle comprimée
            MplEd -= H_HS() * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        ElseIf zANP > t Then

            '*** AN dans l'arrondi

            MplEd += H_HS() * t * fyf * (B - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (B - 0.2233 * Rext)

            'Axi
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (B - t - 0.2233 * Rint)

            MplEd += (B - t - zANP) * t * fyw * (B - t + zANP) / 2

            hxi = Math.Asin((t + Rint - zANP) / Rint)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rint ^ 2 / 2
            zconG = 0.3333 * Rint ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rint ^ 2 - ai1
            zpl = Math.Pow(Rint, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd += 2 * ai1 * fyw * (t + Rint - zconG)
            MplEd -= 2 * ai2 * fyw * (t + Rint - zpl)

            MplEd -= (zANP - t) * t * fyw * (zANP + t) / 2

            'Semelle tendue et semelle comprimée
            MplEd -= H_HS() * t * fyf * t / 2
            MplEd += 0.42920367320510344 * Rext ^ 2 * fyf * (0.2233 * Rext)

        Else

            '*** AN dans la partie tendue de l'âme droite

            'Moment / AN de l'aire j
            MplEd += H_HS() * t * fyf * (B - t / 2)

            'arrondi
            'réduction cgj / An
            MplEd -= 0.42920367320510344 * Rext ^ 2 * fyf * (B - 0.2233 * Rext)

            MplEd += (B - 2 * t) * t * fyw * (B / 2)
            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (B - t - 0.2233 * Rint)

            MplEd += 0.42920367320510344 * Rint ^ 2 * fyw * (t + 0.2233 * Rint)

            MplEd += (t - zANP) * H_HS() * fyf * (t + zANP) / 2
            MplEd -= zANP * H_HS() * fyf * zANP / 2

            hxi = Math.Asin((Rext - zANP) / Rext)

            ai1 = ((2 - Math.Cos(hxi)) * Math.Sin(hxi) - hxi) * Rext ^ 2 / 2
            zconG = 0.3333 * Rext ^ 3 * ((1.5 - Math.Cos(hxi)) * Math.Pow(Math.Sin(hxi), 2) + Math.Cos(hxi) - 1)
            zconG /= ai1
            ai2 = 0.21460183660255172 * Rext ^ 2 - ai1
            zpl = Math.Pow(Rext, 3) / 6 - ai1 * zconG
            zpl /= ai2

            MplEd -= 2 * ai1 * fyf * (Rext - zconG)
            MplEd += 2 * ai2 * fyf * (Rext - zpl)

        End If

        ' Shift to mid-width.
        Return MplEd - System.Math.Sign(MEd) * NEd * (B / 2)

    End Function


    ''' <summary>
    ''' 0.9 when IsNuanceLessOrEqual places this section's grade at or below S355, otherwise 0.8.
    ''' </summary>
    Public Function AlphaM() As Double

        If IsNuanceLessOrEqual(Me, "S355") Then
            Return 0.9
        Else
            Return 0.8
        End If

    End Function

    ''' <summary>
    ''' Class of a circular tube from its diameter-to-thickness ratio against limits scaled by ε.
    ''' </summary>
    Public Function Classe_CHS() As Short


        Dim epsilon, fy_Af As Double

        '******************************

        fy_Af = LimiteFy()

        ' ε is 235000 over the yield strength: 1 for 235000 and about 0.662 for 355000. The D/t
        ' limits are 50ε, 70ε and 90ε. Example, Dext 100, t 5: D/t = 20 ≤ 33.1, so class 1 at
        ' either strength.
        epsilon = 235 * 1000 / fy_Af

        If IsSmallerOrEqual(Dext / t, 50 * epsilon) Then
            Classe_CHS = 1
        ElseIf IsSmallerOrEqual(Dext / t, 70 * epsilon) Then
            Classe_CHS = 2
        ElseIf IsSmallerOrEqual(Dext / t, 90 * epsilon) Then
            Classe_CHS = 3
        Else
            Classe_CHS = 4
        End If


    End Function

#Region "Calcul des propriétés d'un profilé creux tubulaire circulaire"

    ''' <summary>
    ''' Annulus area. Example, Dext 100, t 5: π(10000 - 8100)/4 ≈ 1492.3.
    ''' </summary>
    Private Function A_CHS() As Double
        Dim dint As Double = Dext - 2 * t
        A_CHS = (System.Math.PI * (Dext ^ 2 - dint ^ 2)) / 4
    End Function

    Private Function Av_CHS() As Double
        ' Shear area 2A/π, about 950 for that tube, used for both directions.
        Av_CHS = 2 * A_CHS() / Math.PI
    End Function

    ''' <summary>
    ''' Second moment about any diameter, π(D⁴ - d⁴)/64 ≈ 1.688e6 for that tube. Iyy and Izz both
    ''' return it.
    ''' </summary>
    Private Function I_CHS() As Double
        Dim dint As Double = Dext - 2 * t
        Return (Math.PI * (Dext ^ 4 - dint ^ 4)) / 64
    End Function

    ''' <summary>
    ''' 2I/D, about 33,760 for that tube.
    ''' </summary>
    Private Function Wel_CHS() As Double
        Dim Dint As Double = Dext - 2 * t
        Return 2 * I_CHS() / Dext
    End Function

    ''' <summary>
    ''' (D³ - d³)/6 = (1,000,000 - 729,000)/6 ≈ 45,170 for that tube.
    ''' </summary>
    Private Function Wpl_CHS() As Double
        Dim Dint As Double = Dext - 2 * t
        Return (Dext ^ 3 - Dint ^ 3) / 6
    End Function

    ''' <summary>
    ''' The polar moment 2I serves as the torsion constant.
    ''' </summary>
    Private Function It_CHS() As Double
        Return 2 * I_CHS()
    End Function

#End Region

#Region "Calcul des propriétés d'un profilé creux carré"

    Private Function A_SHS() As Double
        ' Perimeter band 2t(2B - 2t) minus a corner term in Rext² - Rint². Example, B 100, t 5,
        ' sharp corners: 1900.
        Return 2 * t * (B + B - 2 * t) - 0.8584073464102069 * (Rext ^ 2 - Rint ^ 2)
    End Function

    Private Function Av_SHS() As Double
        ' Half the area, B/(B + B), for either shear direction: 950 in the example.
        Av_SHS = A_SHS() * B / (B + B)
    End Function

    ''' <summary>
    ''' Area of material missing at one rounded outer corner, proportional to Rext². Ig is the own
    ''' inertia of that piece.
    ''' </summary>
    Private Function Ag() As Double
        Ag = 0.21460183660255172 * Rext ^ 2
    End Function

    Private Function Ig() As Double
        Ig = 0.0075451156415966 * Rext ^ 4
    End Function

    ''' <summary>
    ''' Lever of an outer corner piece: half the width less a fixed multiple of Rext.
    ''' </summary>
    Private Function hg_SHS() As Double 'V2
        hg_SHS = (B / 2) - 0.22336793894575216 * Rext
    End Function

    ''' <summary>
    ''' Lever of an inner corner piece: half the inner width less the same multiple of Rint.
    ''' </summary>
    Private Function hxi_SHS() As Double 'V2
        hxi_SHS = ((B - 2 * t) / 2 - 0.22336793894575216 * Rint)
    End Function

    ''' <summary>
    ''' Area of material kept at one rounded inner corner, proportional to Rint². Ixi is its own
    ''' inertia.
    ''' </summary>
    Private Function Axi() As Double
        Return 0.21460183660255172 * Rint ^ 2
    End Function

    Private Function Ixi() As Double
        Return 0.0075451156415966 * Rint ^ 4
    End Function

    Private Function I_SHS() As Double
        ' Outer square inertia minus inner square inertia, then the four outer corner pieces
        ' removed and the four inner corner pieces added back through the parallel-axis rule.
        ' Example, B 100, t 5, sharp corners: (100⁴ - 90⁴)/12 ≈ 2,865,833.
        I_SHS = ((B * B ^ 3) / 12) - (((B - 2 * t) * (B - 2 * t) ^ 3) / 12) - (4 * (Ig() + Ag() * hg_SHS() ^ 2)) + (4 * (Ixi() + Axi() * hxi_SHS() ^ 2))
    End Function

    Private Function Wel_SHS() As Double
        Wel_SHS = 2 * I_SHS() / B
    End Function

    Private Function Wpl_SHS() As Double
        ' Plastic modulus B³/4 - (B - 2t)³/4 with corner corrections: 250,000 - 182,250 = 67,750
        ' for the example.
        Wpl_SHS = B * B ^ 2 / 4 - (B - 2 * t) * (B - 2 * t) ^ 2 / 4 - 4 * Ag() * hg_SHS() + 4 * Axi() * hxi_SHS()
    End Function

    Private Function h_SHS() As Double
        ' Length of the wall's mid-line: the mid-thickness rectangle less the corner rounding on
        ' the mean radius R1.
        Dim R1 As Double = (Rext + Rint) / 2
        h_SHS = 2 * (B - t + B - t) - 2 * R1 * 0.8584073464102069
    End Function

    Private Function Ah_SHS() As Double
        Dim R1 As Double = (Rext + Rint) / 2
        ' Area enclosed by that mid-line.
        Ah_SHS = (B - t) * (B - t) - R1 ^ 2 * 0.8584073464102069
    End Function

    Private Function It_SHS() As Double
        ' Closed thin-wall torsion constant t³h/3 + 2·Ah·it1, with it1 = 2·Ah·t/h. Example, sharp
        ' corners: h = 380, Ah = 9025, it1 = 237.5, giving It ≈ 15,833 + 4,286,875 = 4,302,708.
        Dim it1 As Double = 2 * Ah_SHS() * t / h_SHS()
        It_SHS = t ^ 3 * h_SHS() / 3 + 2 * it1 * Ah_SHS()
    End Function

    ''' <summary>
    ''' Depth used by all tube formulas: B for square types and H for every other type.
    ''' </summary>
    Public Function H_HS() As Double
        Select Case TypeOfProfile
            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                Return B
            Case Else
                Return H
        End Select
    End Function

    Private Function A_RHS() As Double
        ' The same band-minus-corners area as the square tube, with depth H_HS. Example, B 100, H
        ' 200, t 5, sharp corners: 2·5·290 = 2900.
        Return 2 * t * (B + H_HS() - 2 * t) - 0.8584073464102069 * (Rext ^ 2 - Rint ^ 2)
    End Function

    ''' <summary>
    ''' Shear areas share the area in proportion to the sides: Avy takes B/(B + H) and Avz takes
    ''' H/(B + H). The example gives 966.7 and 1933.3.
    ''' </summary>
    Private Function Avy_RHS() As Double
        Return A_RHS() * B / (B + H_HS())
    End Function

    Private Function Avz_RHS() As Double
        Return A_RHS() * H_HS() / (B + H_HS())
    End Function

    ''' <summary>
    ''' Levers of the outer corner pieces from the y-y and z-z axes; the inner-corner levers that
    ''' follow use Rint.
    ''' </summary>
    Private Function hgy_RHS() As Double 'V2
        Return (H / 2) - 0.22336793894575216 * Rext
    End Function

    Private Function hgz_RHS() As Double 'V2
        Return (B / 2) - 0.22336793894575216 * Rext
    End Function

    Private Function hxiy_RHS() As Double 'V2
        Return ((H - 2 * t) / 2 - 0.22336793894575216 * Rint)
    End Function

    Private Function hxiz_RHS() As Double 'V2
        Return ((B - 2 * t) / 2 - 0.22336793894575216 * Rint)
    End Function

    Private Function Iy_RHS() As Double
        ' Strong-axis inertia with H as the depth. Example, B 100, H 200, t 5, sharp corners:
        ' (100·200³ - 90·190³)/12 ≈ 1.522e7.
        Iy_RHS = ((B * H ^ 3) / 12) - (((B - 2 * t) * (H - 2 * t) ^ 3) / 12) - (4 * (Ig() + Ag() * hgy_RHS() ^ 2)) + (4 * (Ixi() + Axi() * hxiy_RHS() ^ 2))
    End Function

    Private Function Iz_RHS() As Double
        Iz_RHS = (H * B ^ 3 / 12) - ((H - 2 * t) * (B - 2 * t) ^ 3 / 12) - (4 * (Ig() + Ag() * hgz_RHS() ^ 2)) + (4 * (Ixi() + Axi() * hxiz_RHS() ^ 2))
    End Function

    Private Function Wely_RHS() As Double
        ' 2I/H, about 152,240 for the example.
        Wely_RHS = 2 * Iy_RHS() / H
    End Function

    Private Function Welz_RHS() As Double
        Welz_RHS = 2 * Iz_RHS() / B
    End Function

    Private Function Wply_RHS() As Double
        ' Plastic modulus B·H²/4 - (B - 2t)(H - 2t)²/4 with corner corrections. For the example,
        ' 1,000,000 - 812,250 = 187,750.
        Wply_RHS = B * H ^ 2 / 4 - (B - 2 * t) * (H - 2 * t) ^ 2 / 4 - 4 * Ag() * hgy_RHS() + 4 * Axi() * hxiy_RHS()
    End Function

    Private Function Wplz_RHS() As Double
        Wplz_RHS = H * B ^ 2 / 4 - (H - 2 * t) * (B - 2 * t) ^ 2 / 4 - 4 * Ag() * hgz_RHS() + 4 * Axi() * hxiz_RHS()
    End Function

    Private Function h_RHS() As Double
        Dim R1 As Double = (Rext + Rint) / 2
        ' Mid-line length with H, as for the square tube.
        h_RHS = 2 * (B - t + H - t) - 2 * R1 * 0.8584073464102069
    End Function

    Private Function Ah_RHS() As Double
        Dim R1 As Double = (Rext + Rint) / 2
        Ah_RHS = (B - t) * (H - t) - R1 ^ 2 * 0.8584073464102069
    End Function

    Private Function It_RHS() As Double
        ' Torsion constant from h_RHS and Ah_RHS, by the same closed-section formula as It_SHS.
        Dim it1 As Double = 2 * Ah_RHS() * t / h_RHS()
        It_RHS = t ^ 3 * h_RHS() / 3 + 2 * it1 * Ah_RHS()
    End Function


#End Region

#Region "Propriétés"

    Public Function IsColdFormedHS() As Boolean
        ' True when the last character of Gamme, trimmed and upper-cased, is C, so a range ending
        ' in c or C counts. Gamme must hold at least one character, and a trailing space gives
        ' False.
        Return (Gamme.Substring(Gamme.Length - 1).Trim.ToUpper = "C")
    End Function

    ''' <summary>
    ''' True for I-sections, which reach the final Return, and for rectangular tubes whose sides
    ''' differ. Circular tubes, square tubes and rectangular tubes with B equal to H by IsEqual give
    ''' False.
    ''' </summary>
    Public Function IsDeversement() As Boolean
        Select Case TypeOfProfile
            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.SHS_Catalogue, _
                enu_TypeOfProfile.CHS_Dimensions, enu_TypeOfProfile.SHS_Dimensions
                Return False
            Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                If Not IsEqual(B, H) Then
                    Return True
                Else
                    Return False
                End If
        End Select

        Return True


    End Function

#End Region


End Class
