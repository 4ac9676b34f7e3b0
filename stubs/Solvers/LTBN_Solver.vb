' Stands in for the outside library ELNEVIK (class LTBN_Solver, elastic lateral-torsional buckling),
' which can't be had. Only the types and members that cls_LTBeamN and Mod_LTBeamN use are here.
' Exec finds the critical load multiplier(s) of a straight beam by finite elements: per node the
' lateral displacement v, v', the twist theta and theta' (cubic Hermite shapes on each element),
' elastic stiffness from E.IZ, G.IT and E.IW, geometric stiffness from the moment MY (linear on each
' element), the axial force FN and the height of the eccentric loads FZ / QZ. The eigenvalues of
' K + mu.Kg = 0 are found by bisection on the count of negative pivots of LDLt(K + mu.Kg) (Sturm count).
' Units are the caller's (daN, cm); arrays are 1-based. Axes: x along the beam, z up; loads FZ / QZ
' positive upward, heights ZFZC / ZQZC / ZRC from the shear centre, positive upward; FN positive in
' tension; MY positive sagging.
Namespace ELNEVIK

    Public Class LTBN_Solver

        Public Class LTB_MATERIAU
            Public E As Single
            Public G As Single
        End Class

        'NOEUDS (1..NBELEM+1) : conditions sur v, v', theta, theta' (-1 bloque, 0 libre, >0 ressort),
        'ZRC hauteur du maintien lateral par rapport au centre de cisaillement, ZN hauteur du noeud
        Public Class LTB_NOEUDS
            Public ZN() As Single
            Public RV() As Single
            Public RVP() As Single
            Public RT() As Single
            Public RTP() As Single
            Public ZRC() As Single
        End Class

        'ELEMENTS (1..NBELEM) : l'element i va du noeud i au noeud i+1
        Public Class LTB_BARRES
            Public NBELEM As Short
            Public LONGPROJ() As Single
            Public RYZ() As Single
            Public IT() As Single
            Public IZ() As Single
            Public IW() As Single
            Public BETAZ() As Single
            Public ZCG() As Single
            Public KT1() As Single
            Public KVP1() As Single
            Public KTP1() As Single
            Public TAPEREFFECT() As Boolean
            Public IPSI() As Single
            Public IWPSI() As Single
            Public IPSIY() As Single
            Public IZZX2() As Single
            Public IZ2ZX() As Single
            Public IY() As Single
            Public IZX() As Single
            Public IZX2() As Single
            Public IZZX() As Single
            Public AIRE() As Single
            Public AIREV() As Single
        End Class

        'SOLLICITATIONS (1..NBELEM) : moments aux extremites gauche / droite, effort normal constant
        Public Class LTB_SOLLICITATIONS
            Public MY1() As Single
            Public MY2() As Single
            Public FN() As Single
            Public MYBLOCKED As Boolean
            Public FNBLOCKED As Boolean
        End Class

        'CHARGES EXCENTREES : ponctuelles (abscisse sur la barre XLFZ, valeur FZ, hauteur ZFZC)
        'et reparties (de XLQZ1 a XLQZ2, valeurs QZ1 a QZ2, hauteur ZQZC)
        Public Class LTB_CHARGESEXCENTREES
            Public NFZ As Short
            Public XLFZ() As Single
            Public FZ() As Single
            Public ZFZC() As Single
            Public NQZ As Short
            Public XLQZ1() As Single
            Public QZ1() As Single
            Public XLQZ2() As Single
            Public QZ2() As Single
            Public ZQZC() As Single
        End Class

        Public Class LTB_RESOLUTION
            Public NBVALP As Integer
            Public TOLERANCE As Double
            Public NOVECTP As Boolean
            Public MATRIXINDEX As Integer
            Public TXT_PROGRESS As Object
            Public TXT_RECEPTEUR As Object
        End Class

        Public Class LTB_RESULTATS
            Public TEXTERROR As String
            Public VALP() As Single
            Public MOMMAXDANCM As Single
        End Class

        'Nombre minimal d'elements finis : les elements du modele sont subdivises si besoin
        Private Const NBELEMMIN As Integer = 40

        ''' <summary>
        ''' Computes the NBVALP smallest positive critical multipliers mu (VALP(1..NBVALP)) such that
        ''' mu times the given moments, axial force and eccentric loads makes the beam buckle
        ''' laterally. MOMMAXDANCM is the largest |MY| of the data. Returns 0 with TEXTERROR empty, or a
        ''' non-zero code with a message.
        ''' </summary>
        Public Function Exec(ByVal MATERIAU As LTB_MATERIAU, ByVal BARRES As LTB_BARRES, ByVal NOEUDS As LTB_NOEUDS,
                             ByVal SOLLICITATIONS As LTB_SOLLICITATIONS, ByVal CHARGESEXCENTREES As LTB_CHARGESEXCENTREES,
                             ByVal RESOLUTION As LTB_RESOLUTION, ByVal RESULTATS As LTB_RESULTATS) As Integer

            Dim i, j, e As Integer
            Dim nbv As Integer = 1
            If RESOLUTION IsNot Nothing AndAlso RESOLUTION.NBVALP > 1 Then nbv = RESOLUTION.NBVALP
            RESULTATS.TEXTERROR = String.Empty
            RESULTATS.VALP = New Single(nbv) {}
            RESULTATS.MOMMAXDANCM = 0

            'CONTROLE DES DONNEES
            Dim ne As Integer = BARRES.NBELEM
            If ne < 1 Then Return Fail(RESULTATS, 1, "LTBN: the number of elements must be at least 1.")
            If MATERIAU.E <= 0 OrElse MATERIAU.G <= 0 Then Return Fail(RESULTATS, 2, "LTBN: E and G must be positive.")
            If BARRES.LONGPROJ Is Nothing OrElse BARRES.LONGPROJ.Length <= ne OrElse BARRES.IZ Is Nothing OrElse BARRES.IZ.Length <= ne _
                OrElse BARRES.IT Is Nothing OrElse BARRES.IT.Length <= ne OrElse BARRES.IW Is Nothing OrElse BARRES.IW.Length <= ne Then
                Return Fail(RESULTATS, 3, "LTBN: element data missing.")
            End If
            If NOEUDS.RV Is Nothing OrElse NOEUDS.RV.Length <= ne + 1 OrElse NOEUDS.RT Is Nothing OrElse NOEUDS.RT.Length <= ne + 1 Then
                Return Fail(RESULTATS, 4, "LTBN: node data missing.")
            End If
            If SOLLICITATIONS.MY1 Is Nothing OrElse SOLLICITATIONS.MY1.Length <= ne OrElse SOLLICITATIONS.MY2 Is Nothing OrElse SOLLICITATIONS.MY2.Length <= ne Then
                Return Fail(RESULTATS, 5, "LTBN: internal forces missing.")
            End If
            For e = 1 To ne
                If BARRES.LONGPROJ(e) <= 0 Then Return Fail(RESULTATS, 6, "LTBN: element " & e & " has no length.")
                If BARRES.IZ(e) <= 0 OrElse BARRES.IT(e) < 0 OrElse BARRES.IW(e) < 0 Then Return Fail(RESULTATS, 7, "LTBN: wrong section properties on element " & e & ".")
                If Lire(BARRES.KT1, e, -1) <> -1 OrElse Lire(BARRES.KVP1, e, -1) <> -1 OrElse Lire(BARRES.KTP1, e, -1) <> -1 Then
                    Return Fail(RESULTATS, 8, "LTBN: released element ends are not handled by this replacement (element " & e & ").")
                End If
                If Lire(BARRES.BETAZ, e, 0) <> 0 OrElse Lire(BARRES.ZCG, e, 0) <> 0 OrElse (BARRES.TAPEREFFECT IsNot Nothing AndAlso BARRES.TAPEREFFECT.Length > e AndAlso BARRES.TAPEREFFECT(e)) Then
                    Return Fail(RESULTATS, 9, "LTBN: mono-symmetric or tapered sections are not handled by this replacement (element " & e & ").")
                End If
                RESULTATS.MOMMAXDANCM = Math.Max(RESULTATS.MOMMAXDANCM, Math.Max(Math.Abs(SOLLICITATIONS.MY1(e)), Math.Abs(SOLLICITATIONS.MY2(e))))
            Next e

            'MAILLAGE : chaque element du modele est divise en nsub elements finis egaux
            Dim nsub As Integer = Math.Max(1, CInt(Math.Ceiling(NBELEMMIN / ne)))
            Dim nfe As Integer = ne * nsub
            Dim nn As Integer = nfe + 1
            Dim nd As Integer = 4 * nn
            Dim xn(nn) As Double          'abscisse des noeuds du maillage
            Dim xe(ne + 1) As Double       'abscisse des noeuds du modele
            For e = 1 To ne
                xe(e + 1) = xe(e) + BARRES.LONGPROJ(e)
            Next e
            For e = 1 To ne
                For j = 0 To nsub - 1
                    xn((e - 1) * nsub + j + 1) = xe(e) + BARRES.LONGPROJ(e) * j / nsub
                Next j
            Next e
            xn(nn) = xe(ne + 1)

            'Hauteur du maintien a chaque noeud du maillage : le DDL v y est remplace par u = v - z.theta,
            'deplacement lateral du point maintenu
            Dim zr(nn) As Double
            For i = 1 To ne + 1
                zr((i - 1) * nsub + 1) = Lire(NOEUDS.ZRC, i, 0)
            Next i

            'MATRICES BANDE (demi-largeur 7) : K elastique (+ parties bloquees), Kg geometrique
            Dim K(nd, 7), Kg(nd, 7) As Double
            For e = 1 To ne
                Dim ke(7, 7), ge(7, 7) As Double
                Dim Le As Double = BARRES.LONGPROJ(e) / nsub
                Dim EIz As Double = MATERIAU.E * BARRES.IZ(e), GIt As Double = MATERIAU.G * BARRES.IT(e), EIw As Double = MATERIAU.E * BARRES.IW(e)
                Dim fn As Double = Lire(SOLLICITATIONS.FN, e, 0)
                Dim r2 As Double = Lire(BARRES.RYZ, e, 0) ^ 2
                For j = 0 To nsub - 1
                    Dim m1 As Double = SOLLICITATIONS.MY1(e) + (SOLLICITATIONS.MY2(e) - SOLLICITATIONS.MY1(e)) * j / nsub
                    Dim m2 As Double = SOLLICITATIONS.MY1(e) + (SOLLICITATIONS.MY2(e) - SOLLICITATIONS.MY1(e)) * (j + 1) / nsub
                    Dim km(7, 7), kn(7, 7) As Double
                    ElementMatrices(Le, EIz, GIt, EIw, m1, m2, fn, r2, ke, km, kn)
                    Dim fe As Integer = (e - 1) * nsub + j + 1
                    ClearMatrix(ge)
                    AddMatrix(ge, km, SOLLICITATIONS.MYBLOCKED, ke)
                    AddMatrix(ge, kn, SOLLICITATIONS.FNBLOCKED, ke)
                    AddLoadHeight(If(SOLLICITATIONS.MYBLOCKED, ke, ge), xn(fe), Le, CHARGESEXCENTREES)
                    Transform(ke, zr(fe), zr(fe + 1))
                    Transform(ge, zr(fe), zr(fe + 1))
                    Assemble(K, ke, fe)
                    Assemble(Kg, ge, fe)
                    ClearMatrix(ke)
                Next j
            Next e

            'charges ponctuelles excentrees : sur l'element fin qui contient l'abscisse (le dernier en bout de poutre)
            If CHARGESEXCENTREES IsNot Nothing Then
                For i = 1 To CHARGESEXCENTREES.NFZ
                    Dim fe As Integer = 1
                    Do While fe < nfe AndAlso CHARGESEXCENTREES.XLFZ(i) >= xn(fe + 1)
                        fe += 1
                    Loop
                    Dim Le As Double = xn(fe + 1) - xn(fe)
                    Dim ge(7, 7) As Double
                    Dim fz As Double = CHARGESEXCENTREES.FZ(i) * CHARGESEXCENTREES.ZFZC(i)
                    AddPointLoadHeight(ge, Math.Min(Math.Max((CHARGESEXCENTREES.XLFZ(i) - xn(fe)) / Le, 0), 1), Le, fz)
                    Transform(ge, zr(fe), zr(fe + 1))
                    Assemble(If(SOLLICITATIONS.MYBLOCKED, K, Kg), ge, fe)
                Next i
            End If

            'CONDITIONS D'APPUI aux noeuds du modele : -1 DDL supprime, >0 ressort
            Dim fixe(nd) As Boolean
            For i = 1 To ne + 1
                Dim d0 As Integer = 4 * ((i - 1) * nsub)
                Dim cond As Single() = {Lire(NOEUDS.RV, i, 0), Lire(NOEUDS.RVP, i, 0), Lire(NOEUDS.RT, i, 0), Lire(NOEUDS.RTP, i, 0)}
                For j = 0 To 3
                    If cond(j) = -1 Then
                        fixe(d0 + j + 1) = True
                    ElseIf cond(j) > 0 Then
                        K(d0 + j + 1, 0) += cond(j)
                    End If
                Next j
            Next i
            For i = 1 To nd
                For j = 0 To 7
                    If fixe(i) OrElse (i + j <= nd AndAlso fixe(i + j)) Then
                        K(i, j) = If(j = 0, 1.0, 0.0)
                        Kg(i, j) = 0
                    End If
                Next j
            Next i

            'La matrice K doit etre definie positive (structure stable sous les seules charges bloquees)
            Dim pivotMin As Double
            If NegativeCount(K, Kg, 0, nd, pivotMin) <> 0 OrElse pivotMin < 0.000000001 Then
                Return Fail(RESULTATS, 10, "LTBN: the beam is not restrained enough against lateral displacement and twist.")
            End If

            'VALEURS PROPRES par bissection sur le nombre de pivots negatifs de K + mu.Kg
            Dim tol As Double = 0.00001
            If RESOLUTION IsNot Nothing AndAlso RESOLUTION.TOLERANCE > 0 Then tol = RESOLUTION.TOLERANCE
            tol = Math.Min(tol, 0.00001) / 10
            Dim lo As Double = 0, hi As Double = 1
            For i = 1 To nbv
                'borne superieure : hi tel que i valeurs propres soient dans ]0, hi[
                Dim nIter As Integer = 0
                Do While NegativeCount(K, Kg, hi, nd) < i
                    lo = hi
                    hi *= 2
                    nIter += 1
                    If nIter > 200 Then Return Fail(RESULTATS, 11, "LTBN: no instability found for these loads.")
                Loop
                'borne inferieure la plus proche (pour la premiere valeur)
                If i = 1 Then
                    nIter = 0
                    Do While lo = 0 AndAlso NegativeCount(K, Kg, hi / 2, nd) >= 1
                        hi /= 2
                        nIter += 1
                        If nIter > 200 Then Return Fail(RESULTATS, 12, "LTBN: critical multiplier too small.")
                    Loop
                    If lo = 0 Then lo = hi / 2
                End If
                Do While (hi - lo) > tol * hi
                    Dim mid As Double = (lo + hi) / 2
                    If NegativeCount(K, Kg, mid, nd) >= i Then hi = mid Else lo = mid
                Loop
                RESULTATS.VALP(i) = CSng((lo + hi) / 2)
            Next i

            Return 0
        End Function

        Private Shared Function Fail(ByVal RESULTATS As LTB_RESULTATS, ByVal code As Integer, ByVal msg As String) As Integer
            RESULTATS.TEXTERROR = msg
            Return code
        End Function

        'Valeur d'un tableau optionnel (defaut si absent ou trop court)
        Private Shared Function Lire(ByVal a As Single(), ByVal i As Integer, ByVal defaut As Single) As Single
            If a Is Nothing OrElse a.Length <= i Then Return defaut
            Return a(i)
        End Function

        Private Shared Sub ClearMatrix(ByVal a As Double(,))
            Array.Clear(a, 0, a.Length)
        End Sub

        'ajoute b a a, ou a la matrice elastique si la sollicitation est bloquee (non multipliee)
        Private Shared Sub AddMatrix(ByVal a As Double(,), ByVal b As Double(,), ByVal bloque As Boolean, ByVal ke As Double(,))
            Dim t As Double(,) = If(bloque, ke, a)
            For i As Integer = 0 To 7
                For j As Integer = 0 To 7
                    t(i, j) += b(i, j)
                Next j
            Next i
        End Sub

        ' Hermite cubic shapes on [0, Le] at relative abscissa s, and their first and second x-derivatives.
        Private Shared Sub Hermite(ByVal s As Double, ByVal Le As Double, ByVal N As Double(), ByVal N1 As Double(), ByVal N2 As Double())
            N(0) = 1 - 3 * s ^ 2 + 2 * s ^ 3 : N(1) = Le * (s - 2 * s ^ 2 + s ^ 3) : N(2) = 3 * s ^ 2 - 2 * s ^ 3 : N(3) = Le * (-s ^ 2 + s ^ 3)
            N1(0) = (-6 * s + 6 * s ^ 2) / Le : N1(1) = 1 - 4 * s + 3 * s ^ 2 : N1(2) = (6 * s - 6 * s ^ 2) / Le : N1(3) = -2 * s + 3 * s ^ 2
            N2(0) = (-6 + 12 * s) / Le ^ 2 : N2(1) = (-4 + 6 * s) / Le : N2(2) = (6 - 12 * s) / Le ^ 2 : N2(3) = (-2 + 6 * s) / Le
        End Sub

        Private Shared ReadOnly GP As Double() = {-0.861136311594053, -0.339981043584856, 0.339981043584856, 0.861136311594053}
        Private Shared ReadOnly GW As Double() = {0.347854845137454, 0.652145154862546, 0.652145154862546, 0.347854845137454}
        'element DOFs : (v1, v1', th1, th1', v2, v2', th2, th2') ; positions of the v and theta shapes
        Private Shared ReadOnly IV As Integer() = {0, 1, 4, 5}
        Private Shared ReadOnly ITH As Integer() = {2, 3, 6, 7}

        ''' <summary>
        ''' Element matrices by 4-point Gauss quadrature (exact here):
        ''' ke from U = 1/2 Int(EIz v''^2 + GIt th'^2 + EIw th''^2);
        ''' km from the moment, 1/2 x.km.x = -Int(M th v''), M linear from m1 to m2 (sagging positive);
        ''' kn from the axial force, 1/2 x.kn.x = 1/2 Int(N (v'^2 + r^2 th'^2)), N positive in tension.
        ''' </summary>
        Private Shared Sub ElementMatrices(ByVal Le As Double, ByVal EIz As Double, ByVal GIt As Double, ByVal EIw As Double,
                                           ByVal m1 As Double, ByVal m2 As Double, ByVal fn As Double, ByVal r2 As Double,
                                           ByVal ke As Double(,), ByVal km As Double(,), ByVal kn As Double(,))
            Dim N(3), N1(3), N2(3) As Double
            For g As Integer = 0 To 3
                Dim s As Double = (1 + GP(g)) / 2
                Dim w As Double = GW(g) / 2 * Le
                Hermite(s, Le, N, N1, N2)
                Dim M As Double = m1 + (m2 - m1) * s
                For a As Integer = 0 To 3
                    For b As Integer = 0 To 3
                        ke(IV(a), IV(b)) += w * EIz * N2(a) * N2(b)
                        ke(ITH(a), ITH(b)) += w * (GIt * N1(a) * N1(b) + EIw * N2(a) * N2(b))
                        km(ITH(a), IV(b)) -= w * M * N(a) * N2(b)
                        km(IV(b), ITH(a)) -= w * M * N(a) * N2(b)
                        kn(IV(a), IV(b)) += w * fn * N1(a) * N1(b)
                        kn(ITH(a), ITH(b)) += w * fn * r2 * N1(a) * N1(b)
                    Next b
                Next a
            Next g
        End Sub

        ''' <summary>
        ''' Load-height term of the eccentric distributed loads on the element [x0, x0 + Le]: a load F (upward
        ''' positive) at height z above the shear centre adds 1/2 F z th^2 to the energy, so a downward
        ''' load above the shear centre lowers the critical multiplier. The moment of these loads is
        ''' already in MY and is not added again.
        ''' </summary>
        Private Shared Sub AddLoadHeight(ByVal ge As Double(,), ByVal x0 As Double, ByVal Le As Double, ByVal CH As LTB_CHARGESEXCENTREES)
            If CH Is Nothing Then Exit Sub
            Dim N(3), N1(3), N2(3) As Double
            Dim x1 As Double = x0 + Le
            Dim i, a, b As Integer
            'charges reparties : partie comprise dans l'element
            For i = 1 To CH.NQZ
                Dim xa As Double = Math.Max(CH.XLQZ1(i), x0), xb As Double = Math.Min(CH.XLQZ2(i), x1)
                If xb - xa <= 0 OrElse CH.XLQZ2(i) - CH.XLQZ1(i) <= 0 Then Continue For
                For g As Integer = 0 To 3
                    Dim x As Double = xa + (xb - xa) * (1 + GP(g)) / 2
                    Dim w As Double = GW(g) / 2 * (xb - xa)
                    Dim q As Double = CH.QZ1(i) + (CH.QZ2(i) - CH.QZ1(i)) * (x - CH.XLQZ1(i)) / (CH.XLQZ2(i) - CH.XLQZ1(i))
                    Hermite((x - x0) / Le, Le, N, N1, N2)
                    For a = 0 To 3
                        For b = 0 To 3
                            ge(ITH(a), ITH(b)) += w * q * CH.ZQZC(i) * N(a) * N(b)
                        Next b
                    Next a
                Next g
            Next i
        End Sub

        'Terme de hauteur d'une charge ponctuelle (F.z) a l'abscisse relative s de l'element
        Private Shared Sub AddPointLoadHeight(ByVal ge As Double(,), ByVal s As Double, ByVal Le As Double, ByVal fz As Double)
            Dim N(3), N1(3), N2(3) As Double
            Hermite(s, Le, N, N1, N2)
            For a As Integer = 0 To 3
                For b As Integer = 0 To 3
                    ge(ITH(a), ITH(b)) += fz * N(a) * N(b)
                Next b
            Next a
        End Sub

        'Changement de variable v = u + z.theta aux noeuds ou le maintien est a la hauteur z (u = deplacement du point maintenu)
        Private Shared Sub Transform(ByVal a As Double(,), ByVal z1 As Double, ByVal z2 As Double)
            Dim z As Double() = {z1, z2}
            For nd As Integer = 0 To 1
                If z(nd) = 0 Then Continue For
                Dim iv As Integer = 4 * nd, ith As Integer = 4 * nd + 2
                'colonnes puis lignes : th <- th + z.v
                For i As Integer = 0 To 7
                    a(i, ith) += z(nd) * a(i, iv)
                Next i
                For j As Integer = 0 To 7
                    a(ith, j) += z(nd) * a(iv, j)
                Next j
            Next nd
        End Sub

        'Assemblage d'une matrice elementaire 8x8 en stockage bande superieure A(i, j - i)
        Private Shared Sub Assemble(ByVal A As Double(,), ByVal ae As Double(,), ByVal fe As Integer)
            Dim d0 As Integer = 4 * (fe - 1)
            For i As Integer = 0 To 7
                For j As Integer = i To 7
                    A(d0 + i + 1, j - i) += ae(i, j)
                Next j
            Next i
        End Sub

        'Nombre de pivots negatifs de la factorisation LDLt de K + mu.Kg (bande, demi-largeur 7)
        'pivotMin : plus petit rapport pivot / terme diagonal initial (proche de 0 si la matrice est singuliere)
        Private Shared Function NegativeCount(ByVal K As Double(,), ByVal Kg As Double(,), ByVal mu As Double, ByVal nd As Integer,
                                              Optional ByRef pivotMin As Double = 0) As Integer
            Dim A(nd, 7) As Double
            Dim i, j, p As Integer
            For i = 1 To nd
                For j = 0 To 7
                    A(i, j) = K(i, j) + mu * Kg(i, j)
                Next j
            Next i
            Dim count As Integer = 0
            pivotMin = Double.MaxValue
            For i = 1 To nd
                Dim dii As Double = A(i, 0)
                If Math.Abs(K(i, 0) + mu * Kg(i, 0)) > 0 Then pivotMin = Math.Min(pivotMin, dii / Math.Abs(K(i, 0) + mu * Kg(i, 0)))
                If dii = 0 Then dii = 0.000000000001
                If dii < 0 Then count += 1
                'elimination : A(r, c) -= A(i, r-i) * A(i, c-i) / dii pour r, c dans la bande
                For j = 1 To 7
                    If i + j > nd Then Exit For
                    Dim lij As Double = A(i, j) / dii
                    If lij = 0 Then Continue For
                    For p = j To 7
                        If i + p > nd Then Exit For
                        A(i + j, p - j) -= lij * A(i, p)
                    Next p
                Next j
            Next i
            Return count
        End Function

    End Class

End Namespace
