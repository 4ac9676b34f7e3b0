Imports A3C.Mod_Declarations
Imports A3C.Mod_GraphicalTools
Imports System.Math
Imports System.Drawing
''' <summary>
''' A doubly symmetric I-section. Fillets of radius Rc count in the properties unless Gamme is
''' exactly "PRS". TypeOfProfile plays no part in that test.
''' </summary>
Public Class cls_Section
    Public Gamme As String
    Public Etiquette As String
    Public Nuance As String

    'Depuis V132 la méthode dépend de la typologie de la section (profil laminé ou soudé)
    'Plus besoin de dire si c'est un PRS ou non
    'Des méthodes sont clairement dédiées au transfert de l'un ou l'autre type de profil
    Public VerifiedState As Enum_VerifiedState = Enum_VerifiedState.NoVerified

    'Enumère les différents types de profils (mode de transfert)
    Public TypeOfProfile As enu_TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
    'End V132

    'Dimensions
    Public Ht As Double
    Public Bf As Double
    Public Tf, Tw, Rc As Double
    'Limite de fluidité
    Public indHI As Int32
    Public indCMD As Int32
    'Pour indiquer s'il s'agit d'un acier de la catégorie des HiStar
    Public IsHiStar As Boolean = False

    Public indNuance As enu_SteelGrade = enu_SteelGrade.S235

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Both full constructors set IsHiStar to False and TypeOfProfile to Welded_Dimensions; a
    ''' catalogue transfer sets the type later.
    ''' </summary>
    Public Sub New(ByVal Gamme As String,
         ByVal Etiquette As String,
         ByVal Ht As Double,
         ByVal Bf As Double,
         ByVal Tf As Double,
         ByVal Tw As Double,
         ByVal Rc As Double,
         ByVal indHI As Int32,
         ByVal indCMD As Int32)

        With Me
            .Gamme = Gamme
            .Etiquette = Etiquette
            .Ht = Ht
            .Bf = Bf
            .Tf = Tf
            .Tw = Tw
            .Rc = Rc
            .indHI = indHI
            .indCMD = indCMD
            .indNuance = enu_SteelGrade.S235
            'V132 - Pas de EN10025-6 - Gestion différente
            .IsHiStar = False
            'End V132
            'V132 - Methode de transfert du catalogue par défaut (sera forcé pour les profils soudés)
            .TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
            'End V132
        End With
    End Sub

    Public Sub New(ByVal Gamme As String,
         ByVal Etiquette As String,
         ByVal Ht As Double,
         ByVal Bf As Double,
         ByVal Tf As Double,
         ByVal Tw As Double,
         ByVal Rc As Double,
         ByVal indHI As Int32,
         ByVal indCMD As Int32,
         ByVal indNuance As Int16)

        Me.Gamme = Gamme
        Me.Etiquette = Etiquette
        Me.Ht = Ht
        Me.Bf = Bf
        Me.Tf = Tf
        Me.Tw = Tw
        Me.Rc = Rc
        Me.indHI = indHI
        Me.indCMD = indCMD
        Me.indNuance = indNuance

        'V132 - Pas de EN10025-6 - Gestion différente
        Me.IsHiStar = False
        'End V132

        'V132 - Methode de transfert du catalogue par défaut (sera forcé pour les profils soudés)
        Me.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
        'End V132
    End Sub

    ''' <summary>
    ''' VerifiedState and TypeOfProfile are copied, so a copy keeps its checked state and its
    ''' origin.
    ''' </summary>
    Public Sub New(ByVal MySection As cls_Section)
        With Me
            .Bf = MySection.Bf : .Tf = MySection.Tf : .Ht = MySection.Ht
            .Tw = MySection.Tw : .Rc = MySection.Rc : .Etiquette = MySection.Etiquette
            .Gamme = MySection.Gamme : .indHI = MySection.indHI : .indCMD = MySection.indCMD

            .VerifiedState = MySection.VerifiedState       'V132 Transfert pour ne pas perdre la propriété
            .TypeOfProfile = MySection.TypeOfProfile       'V132

            'V132 - Pas de EN10025-6 - Gestion différente
            .IsHiStar = MySection.IsHiStar
            'End V132

            .indNuance = MySection.indNuance
        End With
    End Sub

    ''' <summary>
    ''' Grade and IsHiStar must be equal and all five dimensions within 0.000001. Gamme, Etiquette,
    ''' TypeOfProfile, VerifiedState, indHI and indCMD are not compared.
    ''' </summary>
    Public Function IsTheSameSection(ByVal MySection As cls_Section) As Boolean
        With Me
            If .indNuance <> MySection.indNuance OrElse .IsHiStar <> MySection.IsHiStar Then Return False

            If Math.Abs(.Bf - MySection.Bf) < 0.000001 AndAlso
               Math.Abs(.Tf - MySection.Tf) < 0.000001 AndAlso
               Math.Abs(.Ht - MySection.Ht) < 0.000001 AndAlso
               Math.Abs(.Tw - MySection.Tw) < 0.000001 AndAlso
               Math.Abs(.Rc - MySection.Rc) < 0.000001 Then
                Return True
            Else
                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Same dimension test, with grade left out.
    ''' </summary>
    Public Function IsTheSameGeometrySection(ByVal MySection As cls_Section) As Boolean
        With Me

            If Math.Abs(.Bf - MySection.Bf) < 0.000001 AndAlso
               Math.Abs(.Tf - MySection.Tf) < 0.000001 AndAlso
               Math.Abs(.Ht - MySection.Ht) < 0.000001 AndAlso
               Math.Abs(.Tw - MySection.Tw) < 0.000001 AndAlso
               Math.Abs(.Rc - MySection.Rc) < 0.000001 Then
                Return True
            Else
                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Transfert les dimensions en provenance d'un profil catalogue (laminé)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TransfertFromCatalogue()
        Dim lGamme As String = Me.Gamme
        ' HE and HL read the combined "HE+HL" table when their own key is missing; every other
        ' case reads its own Gamme. Gamme itself is not changed.
        If Me.Gamme = "HE" AndAlso Not Catalogue.ContainsKey("HE") Then
            'Les HE et les HL sont dans le même catalogue
        ElseIf Me.Gamme = "HL" AndAlso Not Catalogue.ContainsKey("HL") Then
        Else
            GoTo LoadData
        End If
        lGamme = "HE+HL"
LoadData:

        Me.Ht = Catalogue(lGamme)(Me.Etiquette).Ht
        Me.Bf = Catalogue(lGamme)(Me.Etiquette).Bf
        Me.Tf = Catalogue(lGamme)(Me.Etiquette).Tf
        Me.Tw = Catalogue(lGamme)(Me.Etiquette).Tw
        Me.Rc = Catalogue(lGamme)(Me.Etiquette).Rc
        Me.indHI = Catalogue(lGamme)(Me.Etiquette).indHI
        Me.indCMD = Catalogue(lGamme)(Me.Etiquette).indCMD

        ' Only dimensions, indHI and indCMD come from the table; grade and IsHiStar are kept.
        Me.TypeOfProfile = enu_TypeOfProfile.Rolled
    End Sub

    ''' <summary>
    ''' Transfert les dimensions en provenance d'un profil catalogue (soudé)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TransfertFromCataloguePRS()
        ' indHI and indCMD are left as they were.
        Me.Ht = CataloguePRS(Me.Gamme).PRS(Me.Etiquette).Ht
        Me.Bf = CataloguePRS(Me.Gamme).PRS(Me.Etiquette).Bf
        Me.Tf = CataloguePRS(Me.Gamme).PRS(Me.Etiquette).Tf
        Me.Tw = CataloguePRS(Me.Gamme).PRS(Me.Etiquette).Tw
        Me.Rc = CataloguePRS(Me.Gamme).PRS(Me.Etiquette).Rc

        'V132 - enregistrement du type de profil
        Me.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue
    End Sub

    ' PROPRIETES DE LA SECTION

    ''' <summary>
    ''' Retourne la cote de l'axe neutre de la section
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function zG() As Double
        'On ne prend pas en compte le chanfrein
        Return Me.Ht / 2
    End Function

    Public Function Hw() As Double
        Return Me.Ht - 2 * Me.Tf
    End Function

    ''' <summary>
    ''' Retourne l'aire de la section
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Area() As Double

        With Me
            Dim Achanf As Double = 0

            ' Example with Ht = Bf = 0.3, Tf = 0.019, Tw = 0.011, Rc = 0.027: flanges 0.0114, web
            ' 0.002882, fillets 0.000626, total 0.014908 m². A PRS gets no fillet term whatever
            ' its Rc.
            If Me.Gamme <> "PRS" Then Achanf = 0.8584073464102069 * .Rc ^ 2

            Return 2 * .Bf * .Tf + Achanf + (.Ht - 2 * .Tf) * .Tw
        End With

    End Function

    Public Function Avy() As Double
        'Aire de cisaillement au même sens que l'effort tranchant Fy
        Return 2 * Bf * Tf
    End Function

    Public Function Avz(ByVal eta As Double) As Double
        Dim Res As Double = eta * Me.Hw * Me.Tw

        If Me.Gamme <> "PRS" Then
            ' Rolled sections take the larger of the fillet-based area and eta·hw·tw. Example:
            ' 0.003508 + 0.019·(0.011 + 0.054) = 0.004743 m², against 1.2·0.262·0.011 = 0.003458
            ' with eta = 1.2.
            Res = Max(Me.Area - 2 * Me.Bf * Me.Tf + Me.Tf * (Me.Tw + 2 * Me.Rc), Res)
        End If

        Return Res
    End Function


    Public Function Iyy() As Double
        Dim ARectangle(2) As Double, ZRectangle(2) As Double, iRectangle(2) As Double
        Dim Res As Double

        'Inertie de la semelle
        ARectangle(0) = 2 * Bf * Tf : ZRectangle(0) = (Ht - Tf) / 2 : iRectangle(0) = 2 * Bf * Tf ^ 3 / 12

        If Me.Gamme <> "PRS" Then
            'Inertie du congé de raccordement
            ARectangle(1) = 0.8584073464102069 * Rc ^ 2
            ' The fillet pair sits 0.2234·Rc below the flange inner face. For a PRS, index 1 stays
            ' 0 in all three arrays, so the loop adds nothing for it.
            ZRectangle(1) = Ht / 2 - Tf - 0.22336793894575213 * Rc
            iRectangle(1) = 0.0302 * Rc ^ 4
        End If

        'Inertie de l'âme
        ARectangle(2) = (Ht - 2 * Tf) * Tw : ZRectangle(2) = 0 : iRectangle(2) = (Ht - 2 * Tf) ^ 3 * Tw / 12

        Res = 0

        For i As Int32 = 0 To 2
            ' Own inertia plus area times the squared distance to the mid-height axis.
            Res += iRectangle(i) + ARectangle(i) * ZRectangle(i) ^ 2
        Next

        Return Res
    End Function

    Public Function Izz() As Double
        Dim ARectangle(2) As Double, ZRectangle(2) As Double, iRectangle(2) As Double
        Dim Res As Double

        'Inertie de la semelle
        ARectangle(0) = 2 * Bf * Tf : ZRectangle(0) = 0 : iRectangle(0) = 2 * Tf * Bf ^ 3 / 12

        If Me.Gamme <> "PRS" Then
            'Inertie du congé de raccordement
            ARectangle(1) = 0.8584073464102069 * Rc ^ 2
            ' About z, the fillet centroids lie 0.2234·Rc outside the web faces.
            ZRectangle(1) = Tw / 2 + 0.22336793894575213 * Rc
            iRectangle(1) = 0.0302 * Rc ^ 4
        End If

        'Inertie de l'âme
        ARectangle(2) = (Ht - 2 * Tf) * Tw : ZRectangle(2) = 0 : iRectangle(2) = (Ht - 2 * Tf) * Tw ^ 3 / 12

        Res = 0

        For i As Int32 = 0 To 2
            Res += iRectangle(i) + ARectangle(i) * ZRectangle(i) ^ 2
        Next

        Return Res
    End Function

    Public Function Wely() As Double
        ' The section is doubly symmetric, so the extreme fibres lie at Ht/2 here and at Bf/2 in
        ' Welz.
        Return 2 * Me.Iyy / Ht
    End Function

    Public Function Welz() As Double
        Return 2 * Me.Izz / Bf
    End Function

    Public Function Wply() As Double
        Dim Res As Double = 0

        If Me.Gamme <> "PRS" Then
            'Prise en compte du congé de raccordement
            Res = 0.8584073464102069 * Rc ^ 2 / 2 * (Ht - 2 * Tf) + -0.5752220392306207 * Rc ^ 3 / 3
        End If

        ' Example with the same dimensions: 0.0002475 + 0.0015430 + 0.0000782 ≈ 0.0018687 m³.
        Return Tw * Ht ^ 2 / 4 + Tf * (Bf - Tw) * (Ht - Tf) + Res
    End Function

    Public Function Wplz() As Double
        Dim Res As Double = 0

        If Me.Gamme <> "PRS" Then
            'Prise en compte du congé de raccordement
            Res = 0.8584073464102069 * Rc ^ 2 * (Tw / 2 + Rc) - 2 * Rc ^ 3 / 3
        End If

        Return Tf * Bf ^ 2 / 2 + Tw ^ 2 / 4 * (Ht - 2 * Tf) + Res
    End Function

    Public Function It() As Double
        Dim Res As Double = 0

        If Me.Gamme <> "PRS" Then
            'Prise en compte du congé de raccordement
            Res = 2 * Tw / Tf * (0.1 * Rc / Tf + 0.15) * (((Tf + Rc) ^ 2 + Tw * (Rc + Tw / 4)) / (2 * Rc + Tf)) ^ 4
        End If

        Return 2 / 3 * Bf * Tf ^ 3 * (1 - 0.63 * Tf / Bf * (1 - Tf ^ 4 / 12 / Bf ^ 4)) + 1 / 3 * Tw ^ 3 * (Ht - 2 * Tf) + Res
    End Function

    Public Function Iw() As Double
        ' Two-flange term with lever Ht - Tf between the flange mid-planes; web and fillets are
        ' left out.
        Return 1 / 4 * (2 * Tf * Bf ^ 3 / 12) * (Ht - Tf) ^ 2
    End Function

    ' PROPRIETES ANNEXES

    Public Function Cf() As Double
        ' Outstand measured from the web face, less R. Example: 0.15 - 0.0055 - 0.027 = 0.1175, so
        ' c/tf ≈ 6.18.
        Return Bf / 2 - Tw / 2 - R()
    End Function

    Public Function Cw() As Double
        ' Example: 0.262 - 0.054 = 0.208, so c/tw ≈ 18.9.
        Return Ht - 2 * Tf - 2 * R()
    End Function

    Public Function iy() As Double
        Return Sqrt(Iyy() / Area())
    End Function

    Public Function iz() As Double
        Return Sqrt(Izz() / Area())
    End Function

    Public Function R() As Double
        ' For a PRS the deduction at each end of c is Rc·√2; CheckPRS uses the same deduction.
        If Gamme = "PRS" Then
            Return Me.Rc * Sqrt(2)
        Else
            Return Me.Rc
        End If
    End Function

    Public Function c_tf() As Double
        Return Me.Cf / Me.Tf
    End Function

    Public Function c_tw() As Double
        Return Me.Cw / Me.Tw
    End Function

    ' PROPRIETES DU CHANFREIN
    Private Function Ac() As Double
        ' One fillet: a quarter of the four-fillet factor used in Area.
        If Me.Gamme <> "PRS" Then Return 0.8584073464102069 * Me.Rc ^ 2 / 4 Else Return 0
    End Function

    Private Function Ic() As Double
        If Me.Gamme <> "PRS" Then Return 0.0075451156415966 * Me.Rc ^ 4
        Return 0
    End Function

    Private Function Itc() As Double
        If Me.Gamme <> "PRS" Then
            Return (-0.042 + 0.2204 * Tw / Tf + 0.1355 * Rc / Tf - 0.0865 * Tw * Rc / Tf ^ 2 - 0.0725 * (Tw / Tf) ^ 2) * (((Tf + Rc) ^ 2 + Tw * (Rc + Tw / 4)) / (2 * Rc + Tf)) ^ 4 - 0.21 * Tf ^ 4
        Else
            Return 0
        End If
    End Function

    Private Function zGc() As Double
        If Me.Gamme <> "PRS" Then
            Return 0.22336793894575224 * Me.Rc
        Else
            Return 0
        End If
    End Function

    ' SECTION EFFICACE

    ''' <summary>
    ''' Indique les longueurs efficaces d'une paroi comprimée partiellement ou totalement
    ''' Cette paroi est dans cette procédure l'âme "w"eb du profil
    ''' </summary>
    ''' <param name="epsilonw">Coefficient epsilon prenant en compte la limite de fluidité de l'âme</param>
    ''' <param name="Psi">Rapport des contraintes de l'âme (voir ci-dessous pour convention)</param>
    ''' <param name="be1">Longeur efficace supérieure de l'âme</param>
    ''' <param name="be2">Longeur efficace inférieure de l'âme</param>
    ''' <remarks>
    ''' Rapport des contraintes : Psi = sig2 / sig1
    ''' </remarks>
    Public Sub EffectiveWeb(ByVal epsilonw As Double, ByVal Psi As Double, ByVal Mycw As Double,
                            ByRef be1 As Double, ByRef be2 As Double)

        'Réduction de la section efficace

        Dim L_kl As Double
        Dim L_k_sigma As Double
        Dim LRhop As Double
        Dim LTmp As Double

        ' Only a lower bound of -3 is applied to ψ here.
        Psi = Max(-3.0, Psi)

        'Calcul de k_sigma
        If Psi >= 0 Then
            L_k_sigma = 8.2 / (1.05 + Psi)
        Else
            If Psi >= -1 Then
                L_k_sigma = 7.81 - 6.29 * Psi + 9.78 * (Psi ^ 2)
            Else
                L_k_sigma = 5.98 * (1 - Psi) ^ 2
            End If
        End If

        ' Slenderness always uses this section's own c/tw; Mycw only scales the lengths below.
        ' Example: c/tw = 60, ε = 0.814 and ψ = 1 (kσ = 4) give λp ≈ 1.298 and ρ ≈ 0.64.
        L_kl = c_tw() / (28.4 * epsilonw * Sqrt(L_k_sigma))
        LRhop = 1.0

        If L_kl > 0.673 Then
            LRhop = Min((L_kl - 0.055 * (3 + Psi)) / L_kl ^ 2, 1)
        End If

        'Répartition des longueurs efficaces
        If Psi >= 0 Then
            LTmp = LRhop * Mycw
            be1 = 2 / (5 - Psi) * LTmp
            be2 = LTmp - 2 / (5 - Psi) * LTmp
        Else
            LTmp = LRhop * Mycw / (1 - Psi)
            be1 = LTmp * 0.4
            be2 = LTmp * 0.6 + Mycw * Abs(Psi) / (1 + Abs(Psi))
        End If
    End Sub

    ''' <summary>
    '''  Indique la longueur efficace d'une paroi comprimée partiellement ou totalement
    '''  Cette paroi est dans cette procédure la semelle "f"lange du profil
    ''' </summary>
    ''' <param name="epsilonf">Coefficient epsilon prenant en compte la limite de fluidité de la semelle</param>
    ''' <param name="Psi">Rapport des contraintes de la semelle (voir ci-dessous pour convention)</param>
    '''<returns>Renvoie la longeur comprimée efficace de la semelle</returns>
    ''' <remarks>
    ''' Rapport des contraintes : Psi = sig2 / sig1, borné entre -3 et 1
    ''' </remarks>
    Public Function EffectiveFlange(ByVal epsilonf As Double, ByVal Psi As Double) As Double

        'Réduction de la section efficace
        Dim L_k_sigma As Double
        Dim Lkf As Double
        Dim LRhop As Double
        Dim LTmp As Double

        Psi = Max(-3.0, Psi)         'Verifie que la contrainte de compression dans la semelle est comprise entre -3σ1, σ1.
        Psi = Min(1.0, Psi)          'Verifie que la contrainte de compression dans la semelle est comprise entre -3σ1, σ1.


        ' Outstand buckling factor: ψ = 1 gives 0.43 and ψ = 0 gives 0.57.
        L_k_sigma = 0.57 - 0.21 * Psi + 0.07 * (Psi ^ 2)
        Lkf = c_tf() / (28.4 * epsilonf * Sqrt(L_k_sigma))
        LRhop = 1.0

        ' Example with Bf = 0.3, Tf = 0.019, Tw = 0.011, Rc = 0.027 and ε = 0.814: c/tf ≈ 6.18
        ' gives λp ≈ 0.41, which is below 0.748, so ρ stays 1.
        If Lkf > 0.748 Then
            LRhop = (Lkf - 0.188) / (Lkf ^ 2)
            LRhop = Min(LRhop, 1.0)
        End If

        'Appréciation de la longueur efficace
        If Psi >= 0 Then
            ' The returned width adds both outstands to the web and the two R zones, so a fully
            ' effective flange gives back Bf: 2·0.1175 + 0.011 + 2·0.027 = 0.3.
            LTmp = LRhop * Cf
        Else
            ' For ψ < 0 the tension part of the outstand is added back in full.
            LTmp = LRhop * Cf / (1 - Psi)
            LTmp = LTmp + Cf() * Abs(Psi) / (1 + Abs(Psi))
        End If

        'Largeur efficace totale de la semelle
        Return 2 * LTmp + Me.Tw + 2 * Me.R

    End Function

    ''' <summary>
    ''' Retourne les paramètres efficaces de la section en fonction de la norme à laquelle l'utilisateur se reporte
    ''' </summary>
    ''' <param name="MyNorme">Norme utilisée pour la limite de fluidité</param>
    ''' <param name="AireEff"></param>
    ''' <param name="WeffySup"></param>
    ''' <param name="WeffyInf"></param>
    ''' <param name="WeffzSup"></param>
    ''' <param name="WeffzInf"></param>
    ''' <remarks>Les modules de résistance efficaces sont donnés par rapport aux bords extrêmes de la section.</remarks>
    Public Sub SectionEfficace(ByVal MyNorme As enu_SteelStandard, ByRef AireEff As Double,
                               ByRef WeffySup As Double, ByRef WeffyInf As Double,
                               ByRef WeffzSup As Double, ByRef WeffzInf As Double)

        Dim AireSemCompr As Double      'Aire efficace courante

        Dim beSuperFlasque As Double, beInferFlasque As Double   'Longueurs des parties efficaces de l'âme
        Dim LyTmp As Double
        Dim WeffyTmp As Double
        Dim WeffzTmp As Double
        Dim eps_w As Double
        Dim LPsi As Double
        Dim be_tfPRS As Double

        Dim MomentStatique As Double    'Moment statique de la section par rapport au bord
        Dim Y_Bas As Double             'Décalage de l'axe neutre selon z
        Dim Y_Haut As Double

        Dim StandardBridge As Short = 1

        'Verifier si on a un PRS ou non
        If Me.Gamme = "PRS" Then StandardBridge = 0

        AireSemCompr = Me.Area


        MomentStatique = Me.zG() * Me.Area


        'Semelle totalement comprimée
        eps_w = Sqrt(235000 / Me.LimiteFy(MyNorme, Max(Me.Tf, Me.Tw)))
        ' First pass: both flanges and the web are under uniform compression (ψ = 1). Only AireEff
        ' is kept from it, and the bending pass restarts from the gross section.
        LPsi = 1  'Indique que la semelle comprimée est totalement comprimée
        be_tfPRS = EffectiveFlange(eps_w, LPsi)

        'Correction tenant compte de la partie non efficace des semelles
        AireSemCompr = AireSemCompr - 2 * (Bf - be_tfPRS) * Tf
        MomentStatique = MomentStatique - (Bf - be_tfPRS) * Tf * (Ht - Tf / 2)    'Inférieur
        MomentStatique = MomentStatique - (Bf - be_tfPRS) * Tf * (Tf / 2)    'Supérieur

        'Partie efficace de l'âme
        EffectiveWeb(eps_w, LPsi, Me.Cw, beSuperFlasque, beInferFlasque)
        LyTmp = Me.Cw - (beSuperFlasque + beInferFlasque)
        AireSemCompr = AireSemCompr - LyTmp * Tw
        MomentStatique = MomentStatique - (LyTmp * Tw) * (Ht / 2)

        Y_Haut = MomentStatique / AireSemCompr
        AireEff = AireSemCompr

        'On reprend le calcul depuis le début pour le moment effectif
        AireSemCompr = Me.Area - (Bf - be_tfPRS) * Tf
        MomentStatique = Me.zG() * Me.Area - (Bf - be_tfPRS) * Tf * (Ht - Tf / 2)

        Y_Haut = MomentStatique / AireSemCompr 'La position de l'axe neutre change donc

        'On relance le calcul avec la bonne position neutre
        LPsi = (Tf + Me.R - Y_Haut) / (Ht - Tf - Me.R - Y_Haut)

        ' ψ is evaluated once. The axis shift caused by the web hole is not fed back into it.
        EffectiveWeb(eps_w, LPsi, Me.Cw, beSuperFlasque, beInferFlasque) 'On recalcule les longueurs
        LyTmp = Me.Cw - beSuperFlasque - beInferFlasque
        AireSemCompr = AireSemCompr - LyTmp * Tw
        ' The ineffective strip starts beInferFlasque above the lower end of c (Tf + R). This
        ' keeps be1 next to the compressed top flange and be2 next to the bottom flange; for ψ <
        ' 0, be2 includes the tension zone.
        MomentStatique = MomentStatique - LyTmp * Tw * (Tf + Me.R + beInferFlasque + LyTmp / 2)
        Y_Haut = MomentStatique / AireSemCompr   'Nouvelle position neutre

        'Inertie effective
        WeffyTmp = be_tfPRS * Tf ^ 3 / 12
        WeffyTmp = WeffyTmp + be_tfPRS * Tf * ((Ht - Tf / 2) - Y_Haut) ^ 2

        'Prise en compte du congé en V97...
        WeffyTmp = WeffyTmp + 2 * Ic() * StandardBridge
        WeffyTmp = WeffyTmp + 2 * Ac() * ((Ht - Tf - zGc()) - Y_Haut) ^ 2 * StandardBridge
        'End V97

        WeffyTmp = WeffyTmp + Tw * (beSuperFlasque + Me.R) ^ 3 / 12
        WeffyTmp = WeffyTmp + Tw * (beSuperFlasque + Me.R) * ((Ht - Tf - (beSuperFlasque + Me.R) / 2) - Y_Haut) ^ 2
        WeffyTmp = WeffyTmp + Tw * (beInferFlasque + Me.R) ^ 3 / 12
        WeffyTmp = WeffyTmp + Tw * (beInferFlasque + Me.R) * (Tf + (beInferFlasque + Me.R) / 2 - Y_Haut) ^ 2

        'Prise en compte du congé en V97...
        WeffyTmp = WeffyTmp + 2 * Ic() * StandardBridge
        WeffyTmp = WeffyTmp + 2 * Ac() * (Tf + zGc() - Y_Haut) ^ 2 * StandardBridge
        'End V97

        WeffyTmp = WeffyTmp + Bf * Tf ^ 3 / 12
        WeffyTmp = WeffyTmp + Bf * Tf * (Tf / 2 - Y_Haut) ^ 2

        WeffySup = WeffyTmp / (Ht - Y_Haut)
        WeffyInf = WeffyTmp / Y_Haut

        'Axe faible
        LPsi = 0
        be_tfPRS = EffectiveFlange(eps_w, LPsi) / 2

        ' One strip per flange, of width Bf/2 - be, is removed on the compressed side. Its
        ' centroid lies Bf/4 + be/2 from the web axis, so the axis moves away from the compressed
        ' tips by Y_Bas, which is negative.
        AireSemCompr = Me.Area - 2 * (Bf / 2 - be_tfPRS) * Tf
        Y_Bas = -2 * Tf * (Bf / 2 - be_tfPRS) * (Bf / 4 + be_tfPRS / 2) / AireSemCompr
        ' The strips' own inertia and their share about the old axis are removed, then the
        ' remaining area is moved to the new axis. When the flanges are fully effective, be = Bf/2
        ' and both moduli equal Welz.
        WeffzTmp = Me.Izz - AireSemCompr * Y_Bas ^ 2 - 2 * (Bf / 2 - be_tfPRS) * Tf * (Bf / 4 + be_tfPRS / 2) ^ 2 - 2 * Tf * (Bf / 2 - be_tfPRS) ^ 3 / 12
        WeffzSup = WeffzTmp / (be_tfPRS + Abs(Y_Bas))
        WeffzInf = WeffzTmp / (Bf / 2 - Abs(Y_Bas))

    End Sub


    'Trace la section nue
    Public Sub DrawSectionNue(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByRef ParAff As strucAffichage,
                              ByVal lRemplissage As Boolean)

        Dim i As Int32
        Dim px(-1), pY(-1) As Single
        ReDim px(0 To 35), pY(0 To 35)

        Dim nbPoint As Int32 = 36

        'Trace les points

        px(0) = CSng(Me.Tw / 2)
        pY(0) = 0

        ' One quarter outline traced from the web face at mid-height. Points 1 to 6 follow the
        ' fillet from π to π/2 in steps of π/10, centred Rc off the web face and the flange
        ' underside. Points 7 and 8 are the flange tip.
        For i = 1 To 6
            px(i) = CSng(Me.Tw / 2 + Me.Rc * (1 + CSng(Cos(PI - (i - 1) * PI / 10))))
            pY(i) = CSng(Me.Ht / 2 - Me.Tf - Me.Rc + Me.Rc * CSng(Sin(PI - (i - 1) * PI / 10)))
        Next

        px(7) = CSng(Me.Bf / 2)
        pY(7) = CSng(Me.Ht / 2 - Me.Tf)

        px(8) = CSng(Me.Bf / 2)
        pY(8) = CSng(Me.Ht / 2)

        ' The mirror is taken in reverse order so the outline keeps one direction; 18 to 35 mirror
        ' 0 to 17 in y the same way. The 36 points must match nbPoint.
        For i = 9 To 17
            px(i) = -px(17 - i)
            pY(i) = pY(17 - i)
        Next

        For i = 18 To 35
            px(i) = px(35 - i)
            pY(i) = -pY(35 - i)
        Next

        If lRemplissage = True Then
            'Trace en remplissage si demandé
            RemplirZone(MyGr, MyBrush, px, pY, nbPoint, ParAff, True)
        Else
            'Trace contour
            ContourZone(MyGr, Pens.Black, px, pY, nbPoint, ParAff)
        End If
    End Sub

    'Trace la section
    Public Sub DrawSection(ByRef MyGr As Graphics, ByVal sHI As Single, ByVal sWI As Single,
                           ByRef ParAff As strucAffichage,
                           ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean)

        '------------
        'Trace la section
        '------------
        Dim BrushSection As New SolidBrush(Color.DarkGray)
        Dim FactDecalageExterieur As Single

        'Trace section
        FactDecalageExterieur = CSng(MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed)
        DrawSectionNue(MyGr, BrushSection, ParAff, True)

        'Trace rayon de raccordement
        Dim ChaineAffichage As String
        Dim fColor As Color
        Dim fPen As Pen
        Dim fBrush As SolidBrush
        Dim x, xp As Single, yo As Single, y As Single

        If lShowCotation = True Then

            fColor = Color.Black

            fPen = New Pen(fColor)
            fBrush = New SolidBrush(fColor)

            ' yo = 1 - √2/2 ≈ 0.293 puts the arrow tip on the fillet arc at 45°, Rc·√2/2 from the
            ' arc centre along each axis.
            xp = CSng(Sqrt(2))
            yo = CSng(1 - xp / 2)

            x = CSng(-Me.Tw / 2 - Me.Rc - 0.5 * FactDecalageExterieur)
            y = CSng(Me.Ht / 2 - Me.Tf - Me.Rc - 0.5 * FactDecalageExterieur)

            If lShowSymbol = True Then
                ChaineAffichage = "r"
            Else
                ChaineAffichage = GetStringInUnit(Me.Rc, Enum_TypeOfVariable.Dimension, False)
            End If

            ' A section without fillet gets no radius label.
            If Me.Rc > 0.000001 Then
                AddFleche(MyGr, fPen, CSng(-Me.Tw / 2 - Me.Rc * yo), CSng(Me.Ht / 2 - Me.Tf - Me.Rc * yo), x, y, ParAff, True, False)
                AddTexte(MyGr, fBrush, ChaineAffichage, MyFontCotation, x - 0.2 * FactDecalageExterieur, y - 0.2 * FactDecalageExterieur,
                         0, ParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
            End If

            x = CSng(Me.Tw / 2)
            y = 0

            If lShowSymbol = True Then
                ChaineAffichage = "tw"
            Else
                ChaineAffichage = GetStringInUnit(Me.Tw, Enum_TypeOfVariable.Dimension, False)
            End If

            AddFleche(MyGr, fPen, -x, y, -x - FactDecalageExterieur, y, ParAff, True, False)
            AddFleche(MyGr, fPen, x, y, x + FactDecalageExterieur, y, ParAff, True, False)
            AddTexte(MyGr, fBrush, ChaineAffichage, MyFontCotation, x + 1.2 * FactDecalageExterieur, y,
                     0, ParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)

            If lShowSymbol = True Then
                ChaineAffichage = "h"
            Else
                ChaineAffichage = GetStringInUnit(Me.Ht, Enum_TypeOfVariable.Dimension, False)
            End If

            AddCotation(ChaineAffichage, MyGr, ParAff, fPen, fBrush, -Me.Bf / 2 - 0.5 * FactDecalageExterieur,
                        -Me.Bf / 2 - 0.5 * FactDecalageExterieur, -Me.Ht / 2, Me.Ht / 2,
                        FactDecalageExterieur, False, enu_DirectionCotation.Vertical)

            If lShowSymbol = True Then
                ChaineAffichage = "bf"
            Else
                ChaineAffichage = GetStringInUnit(Me.Bf, Enum_TypeOfVariable.Dimension, False)
            End If

            AddCotation(ChaineAffichage, MyGr, ParAff, fPen, fBrush, -Me.Bf / 2, Me.Bf / 2,
                        Me.Ht / 2 + 0.5 * FactDecalageExterieur, Me.Ht / 2 + 0.5 * FactDecalageExterieur,
                        FactDecalageExterieur, False, enu_DirectionCotation.Horizontal)

            If lShowSymbol = True Then
                ChaineAffichage = "tf"
            Else
                ChaineAffichage = GetStringInUnit(Me.Tf, Enum_TypeOfVariable.Dimension, False)
            End If

            ' tf is dimensioned on the bottom flange, with a negative offset.
            AddCotation(ChaineAffichage, MyGr, ParAff, fPen, fBrush, +Me.Bf / 2 + 0.5 * FactDecalageExterieur,
                        +Me.Bf / 2 + 0.5 * FactDecalageExterieur, -Me.Ht / 2, -Me.Ht / 2 + Me.Tf,
                        -1.2 * FactDecalageExterieur, False, enu_DirectionCotation.Vertical)

            'Libération des crayons/pinceaux
            fPen.Dispose()
            fBrush.Dispose()
        End If
        BrushSection.Dispose()
    End Sub

    ''' <summary>
    ''' Retourne la limite de fluidité (valeur de la norme multipliée par 1000) en fonction de l'épaisseur fournie,
    ''' Il faut passer en param la bonne épaisseur si on sait que la section.tf >= section.tw etc...
    ''' La classe section s'occupe juste de prendre en compte la loi concernant l'épaisseur
    ''' </summary>
    ''' <param name="MyNorme"></param>
    ''' <param name="Epaisseur"></param>
    Public Function LimiteFy(ByVal MyNorme As enu_SteelStandard, ByVal Epaisseur As Double) As Double
        ' Dimensions are in metres (0.016 is 16 mm) and the result is in kPa (MPa × 1000). Res
        ' stays 0 for a thickness above 0.150001, for a grade with no case and for a standard with
        ' no case. When IsHiStar is set, MyNorme is ignored and only S355 and S460 get a value.
        Dim Res As Double = 0

        If Me.IsHiStar Then
            Select Case Me.indNuance
                Case enu_SteelGrade.S355
                    Res = 355

                Case enu_SteelGrade.S460
                    ' This bound has no tolerance: 0.063 gives 460 and 0.0630001 gives 450.
                    If Epaisseur <= 0.063 Then
                        Res = 460
                    Else
                        Res = 450
                    End If

            End Select

            Return Res * 1000
        End If

        Select Case MyNorme
            Case enu_SteelStandard.EN10025_2

                Select Case Me.indNuance
                    Case enu_SteelGrade.S235

                        Select Case Epaisseur
                            ' The extra 0.000001 keeps a nominal thickness that arrives slightly
                            ' above its bound through rounding in the thinner band.
                            Case Is <= 0.016001 : Res = 235
                            Case Is <= 0.040001 : Res = 225
                            Case Is <= 0.063001 : Res = 215
                            Case Is <= 0.080001 : Res = 215
                            Case Is <= 0.100001 : Res = 215
                            Case Is <= 0.150001 : Res = 195
                        End Select

                    Case enu_SteelGrade.S275

                        Select Case Epaisseur
                            Case Is <= 0.016001 : Res = 275
                            Case Is <= 0.040001 : Res = 265
                            Case Is <= 0.063001 : Res = 255
                            Case Is <= 0.080001 : Res = 245
                            Case Is <= 0.100001 : Res = 235
                            Case Is <= 0.150001 : Res = 225
                        End Select

                    Case enu_SteelGrade.S355
                        Select Case Epaisseur
                            Case Is <= 0.016001 : Res = 355
                            Case Is <= 0.040001 : Res = 345
                            Case Is <= 0.063001 : Res = 335
                            Case Is <= 0.080001 : Res = 325
                            Case Is <= 0.100001 : Res = 315
                            Case Is <= 0.150001 : Res = 295
                        End Select

                    Case enu_SteelGrade.S460
                        Select Case Epaisseur
                            Case Is <= 0.016001 : Res = 460
                            Case Is <= 0.040001 : Res = 440
                            Case Is <= 0.063001 : Res = 430
                            Case Is <= 0.080001 : Res = 410
                            Case Is <= 0.100001 : Res = 400
                            Case Is <= 0.150001 : Res = 385
                        End Select

                End Select

            ' This table has no 16 mm step; its first band runs to 0.040001.
            Case enu_SteelStandard.EN1993_1_1
                Select Case Me.indNuance
                    Case enu_SteelGrade.S235
                        Select Case Epaisseur
                            Case Is <= 0.040001 : Res = 235
                            Case Is <= 0.080001 : Res = 215
                            Case Is <= 0.100001 : Res = 215
                            Case Is <= 0.150001 : Res = 195
                        End Select

                    Case enu_SteelGrade.S275
                        Select Case Epaisseur
                            Case Is <= 0.040001 : Res = 275
                            Case Is <= 0.080001 : Res = 255
                            Case Is <= 0.100001 : Res = 235
                            Case Is <= 0.150001 : Res = 225
                        End Select

                    Case enu_SteelGrade.S355
                        Select Case Epaisseur
                            Case Is <= 0.040001 : Res = 355
                            Case Is <= 0.080001 : Res = 335
                            Case Is <= 0.100001 : Res = 315
                            Case Is <= 0.150001 : Res = 295
                        End Select

                    Case enu_SteelGrade.S460
                        Select Case Epaisseur
                            Case Is <= 0.040001 : Res = 460
                            Case Is <= 0.080001 : Res = 430
                            Case Is <= 0.100001 : Res = 400
                            Case Is <= 0.150001 : Res = 385
                        End Select

                End Select

        End Select

        Return Res * 1000
    End Function

    Public Function CheckPRS() As Boolean

        ' The flange must be wider than the web plus two deductions of Rc·√2, and the height must
        ' exceed both flanges plus the same deductions; equality fails. Example: Tw = 0.01 and Rc
        ' = 0.005 need Bf > 0.02414.
        If Me.Bf <= 2 * Me.Rc * Sqrt(2) + Tw OrElse
           Me.Ht <= 2 * Me.Tf + 2 * Me.Rc * Sqrt(2) Then

            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Retourne la position de l'axe neutre plastique horizontal de la section sous flexion et effort normal
    ''' Le sens positif du moment est celui qui produit des contraintes de compression en semelle sup
    ''' </summary>
    ''' <param name="fyf">Limite de fluidité des semelles sup et inf</param>
    ''' <param name="fyw">Limite de fluidité des congés ainsi que de l'âme</param>
    ''' <param name="NEd"></param>
    ''' <param name="MEd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculzANP(ByVal fyf As Double, ByVal fyw As Double,
                                ByVal NEd As Double, ByVal MEd As Double) As Double

        Dim Lz As Double
        Dim A1, A2 As Double
        Dim ZTot As Double
        Dim TangAlpha As Double                             'Borne inférieure de l'angle recherché
        Dim AngleMax As Double                              'Borne supérieure de l'angle recherché
        Dim PRSTMP As Double                                'Angle testé
        Dim AireArc As Double
        Dim Concavity As Double
        Dim ArbeitLimite, ArbeitMin, ArbeitMax As Double    'Efforts plastiques de la section
        Dim ArbeitTranche As Double                         'Effort plastique de la partie ajoutée
        Dim ParaLimite As Double

        'V101
        ZTot = Me.Rc
        If Gamme = "PRS" Then ZTot = 0

        'Calcul des forces du profil pour savoir près où regarder
        ArbeitLimite = 2 * Bf * Tf * fyf
        ArbeitLimite += (Ht - 2 * Tf) * Tw * fyw
        'V101
        ArbeitLimite += 0.8584073464102069 * ZTot ^ 2 * fyw

        ' Positive MEd compresses the top flange. z runs up from the bottom edge and NEd is
        ' positive in compression, so the block above the axis carries (Npl + NEd) / 2, where Npl
        ' is ArbeitLimite. MEd = 0 goes to the mirrored branch below.
        If MEd > 0 Then

            ' An axial force at or beyond the squash load leaves no tension or no compression
            ' zone. The axis is then put on an edge, and CalculMply returns 0 for it.
            If NEd <= -ArbeitLimite Then Return Ht
            If NEd >= ArbeitLimite Then Return 0

            ' ---------------------- AXE DANS LA SEMELLE ----------------------
            ArbeitMin = Bf * Tf * fyf
            ArbeitMax = ArbeitLimite - ArbeitMin

            ' ArbeitMin is the resistance of every part above the current boundary and ArbeitMax
            ' that of the rest. The axis lies above the boundary when (Npl + NEd) / 2 <=
            ' ArbeitMin, that is when NEd <= ArbeitMin - ArbeitMax. Each later zone moves its
            ' slice from Max to Min, so the zones must be tested top to bottom in this order.
            If NEd <= ArbeitMin - ArbeitMax Then
                ' Example with Bf = 0.3, Tf = 0.019, fyf = 355000 and Npl = 5292: NEd = -4000
                ' passes the test (limit -1245) and gives z = 0.3 - 1292 / 213000 ≈ 0.2939.
                Lz = Ht - (ArbeitLimite + NEd) / (2 * Bf * fyf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE ----------------------
            ArbeitTranche = (0.8584073464102069 * ZTot ^ 2 / 2 + Tw * ZTot) * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                ' Bisection on the fillet angle. The π/2 interval is halved until it is narrower
                ' than π/10000, which takes 13 passes. An angle of π/2 puts the axis at the flange
                ' face and 0 puts it at the lower end of the fillet zone.
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    A1 = ZTot ^ 2 * (1 - Cos(PRSTMP)) * (1 - Sin(PRSTMP))
                    A2 = ZTot ^ 2 * (Cos(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 4 * (PI - 2 * PRSTMP))

                    ParaLimite = Bf * Tf * fyf
                    ParaLimite += (1 - Sin(PRSTMP)) * ZTot * Tw * fyw
                    ParaLimite += 2 * (A1 + A2) * fyw

                    ' ParaLimite is the resistance above the trial axis and Concavity is the rest.
                    ' Their difference is the axial force that the trial axis carries, and it is
                    ' compared with NEd.
                    Concavity = ArbeitLimite - ParaLimite
                    If ParaLimite - Concavity > NEd Then
                        TangAlpha = PRSTMP
                    Else
                        AngleMax = PRSTMP
                    End If
                Loop

                Lz = Ht - Tf - ZTot + ZTot * Sin(PRSTMP)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS L'AME ----------------------
            ArbeitTranche = (Ht - 2 * Tf - 2 * ZTot) * Tw * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                ' Closed form: what remains of (Npl + NEd) / 2 after the top flange and the top
                ' fillet slice is a web depth of that force / (Tw·fyw) below the fillet zone.
                Lz = (NEd + ArbeitLimite) / 2 - Bf * Tf * fyf - 0.8584073464102069 * ZTot ^ 2 * fyw / 2 - Tw * ZTot * fyw
                Lz = Ht - (Lz / (Tw * fyw) + ZTot + Tf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE INFERIEUR ----------------------
            ArbeitTranche = (0.8584073464102069 * ZTot ^ 2 / 2 + Tw * ZTot) * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = ZTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = Bf * Tf * fyf + 0.8584073464102069 * ZTot ^ 2 / 2 * fyw + (Ht - 2 * Tf - ZTot) * Tw * fyw
                    ParaLimite += Sin(PRSTMP) * ZTot * Tw * fyw
                    ParaLimite += 2 * AireArc * fyw

                    Concavity = ArbeitLimite - ParaLimite

                    If ParaLimite - Concavity > NEd Then
                        AngleMax = PRSTMP
                    Else
                        TangAlpha = PRSTMP
                    End If
                Loop

                Lz = Tf + ZTot - ZTot * Sin(PRSTMP)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LA SEMELLE INFERIEURE ----------------------
            Lz = (ArbeitLimite - NEd) / 2 / (Bf * fyf)

        Else

            ' Mirror of the branch above for MEd <= 0. The bottom flange is compressed, so full
            ' compression puts the axis at the top edge and full tension puts it at the bottom.
            If NEd <= -ArbeitLimite Then Return 0
            If NEd >= ArbeitLimite Then Return Me.Ht

            ' ---------------------- AXE DANS LA SEMELLE ----------------------
            ArbeitMin = Bf * Tf * fyf
            ArbeitMax = ArbeitLimite - ArbeitMin

            If NEd >= ArbeitMax - ArbeitMin Then
                Lz = Ht - (ArbeitLimite - NEd) / (2 * Bf * fyf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE ----------------------
            ArbeitTranche = (0.8584073464102069 * ZTot ^ 2 / 2 + Tw * ZTot) * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    A1 = ZTot ^ 2 * (1 - Cos(PRSTMP)) * (1 - Sin(PRSTMP))
                    A2 = ZTot ^ 2 * (Cos(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 4 * (PI - 2 * PRSTMP))

                    ParaLimite = Bf * Tf * fyf
                    ParaLimite += (1 - Sin(PRSTMP)) * ZTot * Tw * fyw
                    ParaLimite += 2 * (A1 + A2) * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If Concavity - ParaLimite < NEd Then
                        TangAlpha = PRSTMP
                    Else
                        AngleMax = PRSTMP
                    End If
                Loop
                Lz = Ht - Tf - ZTot + ZTot * Sin(PRSTMP)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS L'AME ----------------------
            ArbeitTranche = (Ht - 2 * Tf - 2 * ZTot) * Tw * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                Lz = (ArbeitLimite - NEd) / 2 - Bf * Tf * fyf - 0.8584073464102069 * ZTot ^ 2 * fyw / 2 - Tw * ZTot * fyw
                Lz = Ht - (Lz / (Tw * fyw) + ZTot + Tf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE INFERIEUR ----------------------
            ArbeitTranche = (0.8584073464102069 * ZTot ^ 2 / 2 + Tw * ZTot) * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = ZTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = Bf * Tf * fyf + 0.8584073464102069 * ZTot ^ 2 / 2 * fyw + (Ht - 2 * Tf - ZTot) * Tw * fyw
                    ParaLimite += Sin(PRSTMP) * ZTot * Tw * fyw
                    ParaLimite += 2 * AireArc * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If Concavity - ParaLimite > NEd Then
                        TangAlpha = PRSTMP
                    Else
                        AngleMax = PRSTMP
                    End If
                Loop
                Lz = Tf + ZTot - ZTot * Sin(PRSTMP)
            Else
                Lz = (ArbeitLimite + NEd) / 2 / (Bf * fyf)
            End If
        End If
STOP1:
        Return Lz
    End Function

    ''' <summary>
    ''' Retourne la position de l'axe neutre plastique vertical de la section sous flexion et effort normal
    ''' </summary>
    ''' <param name="fyf">Limite de fluidité des semelles sup et inf</param>
    ''' <param name="fyw">Limite de fluidité des congés ainsi que de l'âme</param>
    ''' <param name="NEd">Effort normal majoré à l'état limite ultime</param>
    ''' <param name="MEd">Effort majoré de flexion à l'état limite ultime</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculyANP(ByVal fyf As Double, ByVal fyw As Double,
                                ByVal NEd As Double, ByVal MEd As Double) As Double
        Dim Ly As Double
        Dim YTot As Double
        Dim TangAlpha As Double                             'Borne inférieure de l'angle recherché
        Dim AngleMax As Double                              'Borne supérieure de l'angle recherché
        Dim PRSTMP As Double                                'Angle testé
        Dim AireArc As Double
        Dim Concavity As Double
        Dim ArbeitLimite, ArbeitMin, ArbeitMax As Double    'Efforts plastiques de la section
        Dim ArbeitTranche As Double                         'Effort plastique de la partie ajoutée
        Dim ParaLimite As Double

        'V101
        YTot = Me.Rc
        If Gamme = "PRS" Then YTot = 0

        'Calcul des forces du profil pour savoir près où regarder
        ArbeitLimite = 2 * Bf * Tf * fyf
        ArbeitLimite += (Ht - 2 * Tf) * Tw * fyw
        'V101
        ArbeitLimite += 0.8584073464102069 * YTot ^ 2 * fyw


        ' For positive MEd, compression lies beyond Ly towards y = Bf. Full compression therefore
        ' returns 0 and full tension returns Bf. The zones run from the outstands on that side,
        ' through the fillets, the web and the opposite fillets, to the opposite outstands.
        If MEd > 0 Then

            If NEd <= -ArbeitLimite Then Return Bf
            If NEd >= ArbeitLimite Then Return 0

            ' ---------------------- AXE DANS LES DEBORDS DE SEMELLE ----------------------
            ArbeitMin = (Bf - Tw - 2 * YTot) * Tf * fyf
            ArbeitMax = ArbeitLimite - ArbeitMin

            If NEd <= ArbeitMin - ArbeitMax Then
                ' ArbeitMin covers the outstands of both flanges on one side of the web. A
                ' compressed width w in both flanges carries 2·w·Tf·fyf, hence the divisor
                ' 4·Tf·fyf for (Npl + NEd).
                Ly = Bf - (ArbeitLimite + NEd) / (4 * Tf * fyf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE ----------------------
            ArbeitTranche = 0.8584073464102069 * YTot ^ 2 / 2 * fyw + 2 * Tf * YTot * fyf
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                TangAlpha = 0 : AngleMax = PI / 2

                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = YTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = (Bf - Tw - 2 * YTot) * Tf * fyf
                    ParaLimite += 2 * Sin(PRSTMP) * YTot * Tf * fyf
                    ParaLimite += 2 * AireArc * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If ParaLimite - Concavity > NEd Then
                        AngleMax = PRSTMP
                    Else
                        TangAlpha = PRSTMP
                    End If
                Loop

                Ly = Bf / 2 + Tw / 2 + YTot - YTot * Sin(PRSTMP)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS L'AME ----------------------
            ArbeitTranche = 2 * Tf * Tw * fyf + (Ht - 2 * Tf) * Tw * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                Ly = (NEd + ArbeitLimite) / 2 - (Bf - Tw) * Tf * fyf - 0.8584073464102069 * YTot ^ 2 * fyw / 2
                ' In the web zone each unit of width crosses both flanges and the full web height,
                ' hence the divisor 2·Tf·fyf + (Ht - 2·Tf)·fyw.
                Ly = Bf / 2 + Tw / 2 - Ly / (2 * Tf * fyf + (Ht - 2 * Tf) * fyw)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE OPPOSE ----------------------
            ArbeitTranche = 0.8584073464102069 * YTot ^ 2 / 2 * fyw + 2 * Tf * YTot * fyf
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd <= ArbeitMin - ArbeitMax Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = YTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = (Bf - Tw - 2 * YTot) * Tf * fyf
                    ParaLimite += 2 * Sin(PRSTMP) * YTot * Tf * fyf
                    ParaLimite += 2 * AireArc * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If Concavity - ParaLimite > NEd Then
                        TangAlpha = PRSTMP
                    Else
                        AngleMax = PRSTMP
                    End If
                Loop

                Ly = Bf / 2 - Tw / 2 - YTot + YTot * Sin(PRSTMP)
            Else
                Ly = (ArbeitLimite - NEd) / 4 / (Tf * fyf)
            End If
        Else
            If NEd <= -ArbeitLimite Then Return 0
            If NEd >= ArbeitLimite Then Return Bf

            ' ---------------------- AXE DANS LES DEBORDS DE SEMELLE ----------------------
            ArbeitMin = (Bf - Tw - 2 * YTot) * Tf * fyf
            ArbeitMax = ArbeitLimite - ArbeitMin

            If NEd >= ArbeitMax - ArbeitMin Then
                Ly = Bf - (ArbeitLimite - NEd) / (4 * Tf * fyf)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE ----------------------
            ArbeitTranche = 0.8584073464102069 * YTot ^ 2 / 2 * fyw + 2 * Tf * YTot * fyf
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = YTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = (Bf - Tw - 2 * YTot) * Tf * fyf
                    ParaLimite += 2 * Sin(PRSTMP) * YTot * Tf * fyf
                    ParaLimite += 2 * AireArc * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If Concavity - ParaLimite < NEd Then
                        AngleMax = PRSTMP
                    Else
                        TangAlpha = PRSTMP
                    End If
                Loop

                Ly = Bf / 2 + Tw / 2 + YTot - YTot * Sin(PRSTMP)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS L'AME ----------------------
            ArbeitTranche = 2 * Tf * Tw * fyf + (Ht - 2 * Tf) * Tw * fyw
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                Ly = (ArbeitLimite - NEd) / 2 - (Bf - Tw) * Tf * fyf - 0.8584073464102069 * YTot ^ 2 * fyw / 2
                Ly = Bf / 2 + Tw / 2 - Ly / (2 * Tf * fyf + (Ht - 2 * Tf) * fyw)
                GoTo STOP1
            End If

            ' ---------------------- AXE DANS LE CONGE OPPOSE ----------------------
            ArbeitTranche = 0.8584073464102069 * YTot ^ 2 / 2 * fyw + 2 * Tf * YTot * fyf
            ArbeitMin += ArbeitTranche
            ArbeitMax -= ArbeitTranche

            If NEd >= ArbeitMax - ArbeitMin Then
                TangAlpha = 0 : AngleMax = PI / 2
                Do While AngleMax - TangAlpha > PI / 10000
                    PRSTMP = (TangAlpha + AngleMax) / 2
                    AireArc = YTot ^ 2 * (Sin(PRSTMP) - 1 / 2 * Sin(PRSTMP) * Cos(PRSTMP) - 1 / 2 * PRSTMP)
                    ParaLimite = (Bf - Tw - 2 * YTot) * Tf * fyf
                    ParaLimite += 2 * Sin(PRSTMP) * YTot * Tf * fyf
                    ParaLimite += 2 * AireArc * fyw
                    Concavity = ArbeitLimite - ParaLimite

                    If ParaLimite - Concavity < NEd Then
                        TangAlpha = PRSTMP
                    Else
                        AngleMax = PRSTMP
                    End If
                Loop
                Ly = Bf / 2 - Tw / 2 - YTot + YTot * Sin(PRSTMP)
            Else
                Ly = (ArbeitLimite + NEd) / 4 / (Tf * fyf)
            End If
        End If
STOP1:
        Return Ly

    End Function

    ''' <summary>
    ''' Calcule le moment plastique de la section autour de l'axe horizontal, compte tenu de l'effort normal
    ''' </summary>
    ''' <param name="fyf">Limite de fluidité des semelles sup et inf</param>
    ''' <param name="fyw">Limite de fluidité des congés ainsi que de l'âme</param>
    ''' <param name="NEd">Effort normal majoré à l'état limite ultime</param>
    ''' <param name="MEd">Effort majoré de flexion à l'état limite ultime</param>
    ''' <returns></returns>
    ''' <remarks>V110</remarks>
    Public Function CalculMply(fyf As Double, fyw As Double, NEd As Double, MEd As Double) As Double
        Dim PHIAngle As Double
        Dim A1, A2 As Double
        Dim ZA1, ZA2Tot As Double

        Dim ZTot As Double
        'V101 : Pas de congé pour les PRS
        ZTot = Me.Rc
        If Gamme = "PRS" Then ZTot = 0

        Dim ZANP As Double = Me.CalculzANP(fyf, fyw, NEd, MEd)
        ' An axis on or past an edge means the axial force alone yields the whole section, so no
        ' bending resistance is left.
        If ZANP <= 0 OrElse ZANP >= Ht Then
            Return 0
        End If


        Dim Mpl As Double = 0

        'On regarde si ANP passe par la semelle
        If ZANP > Ht - Tf Then
            'Axe dans la semelle supérieure
            Mpl += (Ht - ZANP) * Bf * fyf * (Ht + ZANP) / 2
            Mpl -= (ZANP - (Ht - Tf)) * Bf * fyf * (ZANP + (Ht - Tf)) / 2
            Mpl -= (Ht - 2 * Tf) * Tw * fyw * (Ht / 2)
            ' Each of these terms is a pair of fillets with its centroid 0.2233·Rc from the flange
            ' face.
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Ht - Tf - 0.2233 * ZTot)
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Tf + 0.2233 * ZTot)

            Mpl -= Bf * Tf * fyf * Tf / 2

        ElseIf ZANP > Ht - Tf - ZTot Then
            'Axe dans les congés supérieurs
            Mpl += Bf * Tf * fyf * (Ht - Tf / 2)
            Mpl += (Ht - Tf - ZANP) * Tw * fyw * (Ht - Tf + ZANP) / 2

            ' The strict bounds of this branch keep the Asin argument in (0, 1], so PHIAngle > 0
            ' and A1 is not zero when it divides ZA1. A1 + A2 is one fillet, and ZA2Tot comes from
            ' that fillet's first moment ZTot³/6 minus the first moment of A1. With ZTot = 0 this
            ' ElseIf repeats the previous test and is never entered.
            PHIAngle = Asin((ZANP - (Ht - Tf - ZTot)) / ZTot)
            A1 = ((2 - Cos(PHIAngle)) * Sin(PHIAngle) - PHIAngle) * ZTot ^ 2 / 2
            ZA1 = 0.3333 * ZTot ^ 3 * ((1.5 - Cos(PHIAngle)) * Sin(PHIAngle) ^ 2 + Cos(PHIAngle) - 1) / A1
            A2 = 0.21460183660255172 * ZTot ^ 2 - A1
            ZA2Tot = (ZTot ^ 3 / 6 - A1 * ZA1) / A2

            Mpl += 2 * A2 * fyw * (Ht - Tf - ZTot + ZA2Tot)
            Mpl -= 2 * A1 * fyw * (Ht - Tf - ZTot + ZA1)

            Mpl -= (ZANP - Tf) * Tw * fyw * (ZANP + Tf) / 2
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Tf + 0.2233 * ZTot)
            Mpl -= Bf * Tf * fyf * Tf / 2
        ElseIf ZANP > Tf + ZTot Then
            'Axe dans l'âme
            Mpl += Bf * Tf * fyf * (Ht - Tf / 2)
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Ht - Tf - 0.2233 * ZTot)
            Mpl += (Ht - Tf - ZANP) * Tw * fyw * (Ht - Tf + ZANP) / 2

            Mpl -= (ZANP - Tf) * Tw * fyw * (ZANP + Tf) / 2
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Tf + 0.2233 * ZTot)
            Mpl -= Bf * Tf * fyf * Tf / 2

        ElseIf ZANP > Tf Then
            'Axe dans les congés inférieurs
            Mpl += Bf * Tf * fyf * (Ht - Tf / 2)
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Ht - Tf - 0.2233 * ZTot)
            Mpl += (Ht - Tf - ZANP) * Tw * fyw * (Ht - Tf + ZANP) / 2

            PHIAngle = Asin((Tf + ZTot - ZANP) / ZTot)
            A1 = ((2 - Cos(PHIAngle)) * Sin(PHIAngle) - PHIAngle) * ZTot ^ 2 / 2
            ZA1 = 0.3333 * ZTot ^ 3 * ((1.5 - Cos(PHIAngle)) * Sin(PHIAngle) ^ 2 + Cos(PHIAngle) - 1) / A1
            A2 = 0.21460183660255172 * ZTot ^ 2 - A1
            ZA2Tot = (ZTot ^ 3 / 6 - A1 * ZA1) / A2

            Mpl += 2 * A1 * fyw * (Tf + ZTot - ZA1)
            Mpl -= 2 * A2 * fyw * (Tf + ZTot - ZA2Tot)

            Mpl -= (ZANP - Tf) * Tw * fyw * (ZANP + Tf) / 2
            Mpl -= Bf * Tf * fyf * Tf / 2

        Else
            'Axe dans la semelle inférieure
            Mpl += Bf * Tf * fyf * (Ht - Tf / 2)
            Mpl += (Ht - 2 * Tf) * Tw * fyw * (Ht / 2)

            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Ht - Tf - 0.2233 * ZTot)
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Tf + 0.2233 * ZTot)

            Mpl += (Tf - ZANP) * Bf * fyf * (Tf + ZANP) / 2
            Mpl -= ZANP * Bf * fyf * ZANP / 2

        End If

        ' Stress blocks above the axis count as positive and their moments are taken about the
        ' bottom edge. Subtracting NEd·Ht/2 moves the sum to the centroid. Sign(MEd) is needed
        ' because, for negative MEd, the block above the axis is in tension and the positive
        ' blocks add up to -NEd instead of NEd. The result is the resistance as a magnitude for
        ' either sign of MEd.
        Return Mpl - Math.Sign(MEd) * NEd * (Ht / 2)
    End Function

    ''' <summary>
    ''' Calcule le moment plastique de la section autour de l'axe vertical, compte tenu de l'effort normal
    ''' </summary>
    ''' <param name="fyf">Limite de fluidité des semelles sup et inf</param>
    ''' <param name="fyw">Limite de fluidité des congés ainsi que de l'âme</param>
    ''' <param name="NEd">Effort normal majoré à l'état limite ultime</param>
    ''' <param name="MEd">Effort majoré de flexion à l'état limite ultime</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculMplz(fyf As Double, fyw As Double, NEd As Double, MEd As Double) As Double
        Dim PHIAngle As Double
        Dim A1, A2 As Double
        Dim ZA1, ZA2Tot As Double

        Dim ZTot As Double
        'V101 : Pas de congé pour les PRS
        ZTot = Me.Rc
        If Gamme = "PRS" Then ZTot = 0

        Dim VryTotal As Double = CalculyANP(fyf, fyw, NEd, MEd)

        If VryTotal <= 0 OrElse VryTotal >= Bf Then
            Return 0
        End If

        Dim Mpl As Double = 0

        ' VryTotal runs from the edge that is in tension for positive MEd. The lever correction at
        ' the end uses Bf/2, the web axis.
        If VryTotal > Bf / 2 + Tw / 2 + ZTot Then
            'Axe dans les débords de semelle
            Mpl += 2 * (Bf - VryTotal) * Tf * fyf * (Bf + VryTotal) / 2
            Mpl -= 2 * VryTotal * Tf * fyf * VryTotal / 2
            Mpl -= (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * ZTot)
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * ZTot)
        ElseIf VryTotal > Bf / 2 + Tw / 2 Then
            'Axe dans les congés
            Mpl += 2 * (Bf - VryTotal) * Tf * fyf * (Bf + VryTotal) / 2
            Mpl -= 2 * VryTotal * Tf * fyf * VryTotal / 2

            PHIAngle = Asin((Bf / 2 + Tw / 2 + ZTot - VryTotal) / ZTot)
            A1 = ((2 - Cos(PHIAngle)) * Sin(PHIAngle) - PHIAngle) * ZTot ^ 2 / 2
            ZA1 = 0.3333 * ZTot ^ 3 * ((1.5 - Cos(PHIAngle)) * Sin(PHIAngle) ^ 2 + Cos(PHIAngle) - 1) / A1
            A2 = 0.21460183660255172 * ZTot ^ 2 - A1
            ZA2Tot = (ZTot ^ 3 / 6 - A1 * ZA1) / A2

            Mpl += 2 * A1 * fyw * (Bf / 2 + Tw / 2 + ZTot - ZA1)
            Mpl -= 2 * A2 * fyw * (Bf / 2 + Tw / 2 + ZTot - ZA2Tot)

            Mpl -= Tw * (Ht - 2 * Tf) * fyw * Bf / 2
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * ZTot)

        ElseIf VryTotal > Bf / 2 - Tw / 2 Then
            'Axe dans l'âme
            Mpl += 2 * (Bf - VryTotal) * Tf * fyf * (Bf + VryTotal) / 2
            Mpl -= 2 * VryTotal * Tf * fyf * VryTotal / 2
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * ZTot)
            Mpl += (Bf / 2 + Tw / 2 - VryTotal) * (Ht - 2 * Tf) * fyw * (VryTotal + (Bf / 2 + Tw / 2)) / 2
            Mpl -= (VryTotal - (Bf / 2 - Tw / 2)) * (Ht - 2 * Tf) * fyw * (VryTotal + (Bf / 2 - Tw / 2)) / 2
            Mpl -= 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * ZTot)

        ElseIf VryTotal > Bf / 2 - Tw / 2 - ZTot Then
            'Axe dans les congés opposés
            Mpl += 2 * (Bf - VryTotal) * Tf * fyf * (Bf + VryTotal) / 2
            Mpl -= 2 * VryTotal * Tf * fyf * VryTotal / 2
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * ZTot)
            Mpl += (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)

            PHIAngle = Asin((VryTotal - (Bf / 2 - Tw / 2 - ZTot)) / ZTot)
            A1 = ((2 - Cos(PHIAngle)) * Sin(PHIAngle) - PHIAngle) * ZTot ^ 2 / 2
            ZA1 = 0.3333 * ZTot ^ 3 * ((1.5 - Cos(PHIAngle)) * Sin(PHIAngle) ^ 2 + Cos(PHIAngle) - 1) / A1
            A2 = 0.21460183660255172 * ZTot ^ 2 - A1
            ZA2Tot = (ZTot ^ 3 / 6 - A1 * ZA1) / A2

            Mpl += 2 * A2 * fyw * (Bf / 2 - Tw / 2 - ZTot + ZA2Tot)
            Mpl -= 2 * A1 * fyw * (Bf / 2 - Tw / 2 - ZTot + ZA1)

        Else
            'Axe dans les débords de semelle opposés
            Mpl += 2 * (Bf - VryTotal) * Tf * fyf * (Bf + VryTotal) / 2
            Mpl -= 2 * VryTotal * Tf * fyf * VryTotal / 2
            Mpl += (Ht - 2 * Tf) * Tw * fyw * (Bf / 2)
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 + Tw / 2 + 0.2233 * ZTot)
            Mpl += 0.42920367320510344 * ZTot ^ 2 * fyw * (Bf / 2 - Tw / 2 - 0.2233 * ZTot)
        End If

        Return Mpl - Math.Sign(MEd) * NEd * (Bf / 2)
    End Function

    Public Function AlphaM() As Double
        ' Compares the enum's underlying value: grades valued 2 or less get 0.9, the others 0.8.
        If Me.indNuance <= 2 Then Return 0.9
        Return 0.8
    End Function


End Class
