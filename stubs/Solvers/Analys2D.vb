' Stands in for the outside library DllNET_Analys2D (class Analys2D, plane frame analysis), which
' can't be had. Only the types and members that cls_Analyse2D and Mod_Analyse2D use are here.
' Exec does a linear first-order static analysis: plane frame elements, 3 DOF per node (U, V, rotation),
' nodal loads, in-span point loads and trapezoidal loads placed by fractions of the bar length.
' Units are whatever the caller uses (the program passes kN and m); nothing is converted here.
' Axes: X along the beam, Y up, rotations and moments counter-clockwise positive.
Namespace DllNET_Analys2D

    Public Class Analys2D

        'CONSTANTES ELASTIQUES DU MATERIAU
        Public Structure MATERIAU
            Public E As Double
            Public ALPHAT As Double          'coefficient de dilatation thermique
        End Structure

        'NOEUDS : coordonnees et conditions aux limites RESN(DDL, noeud) : -1 bloque, 0 libre, >0 raideur de ressort
        Public Structure STR_NOEUDS
            Public NNT As Integer
            Public X() As Double
            Public Y() As Double
            Public RESN(,) As Double
        End Structure

        'BARRES : connectivite JEXB(extremite, barre), aire SECT, inertie XIN, liaisons d'extremite RESB
        Public Structure STR_BARRES
            Public NBT As Integer
            Public JEXB(,) As Integer
            Public SECT() As Double
            Public XIN() As Double
            Public RESB(,) As Double
            Public OM0() As Double
            Public NBTRONC() As Integer
        End Structure

        'CHARGES NODALES FN(cas, DDL, noeud) : FX, FY, MZ
        Public Structure CHRG_NOEUDS
            Public FN(,,) As Double
        End Structure

        'CHARGES SUR BARRES (cas, k, barre) : ponctuelles (XFC fraction de la longueur, FCX, FCY, FCZ)
        'et reparties trapezoidales (XFR1/XFR2 fractions, FRX1/FRX2, FRY1/FRY2 intensites)
        Public Structure CHRG_BARRES
            Public NCC(,) As Integer
            Public XFC(,,) As Double
            Public FCX(,,) As Double
            Public FCY(,,) As Double
            Public FCZ(,,) As Double
            Public NCR(,) As Integer
            Public XFR1(,,) As Double
            Public XFR2(,,) As Double
            Public FRX1(,,) As Double
            Public FRX2(,,) As Double
            Public FRY1(,,) As Double
            Public FRY2(,,) As Double
            Public NBTR(,) As Integer
            Public TEMPB(,) As Double
        End Structure

        'RESULTATS AUX NOEUDS (cas, DDL, noeud) : reactions REACT, deplacements DEPT
        Public Structure RES_NOEUDS
            Public REACT(,,) As Double
            Public DEPT(,,) As Double
        End Structure

        'RESULTATS DANS LES BARRES : SOLLIC(cas, composante N/V/M, extremite, barre)
        Public Structure RES_BARRES
            Public SOLLIC(,,,) As Double
            Public XF(,,) As Double
            Public ROTEX(,,) As Double
            Public OMT(,) As Double
            Public NSINT(,) As Integer
            Public NSINTRI(,,) As Integer
            Public JSOLM(,,,) As Integer
        End Structure

        'PARAMETRES D'ANALYSE (par cas de charge, indices 1..NCAS)
        Public Structure TYPE_ANALYSE
            Public NCAS As Integer
            Public SECONDORDRE() As Boolean
            Public NBITERSOMAX() As Integer
            Public TOLERSO() As Double
            Public GETALPHACR() As Boolean
            Public CONSTANTMATRIX As Boolean
            Public CONVERGEANA() As Boolean
            Public CONVERGEACR() As Boolean
            Public ALPHACR() As Double
        End Structure

        ''' <summary>
        ''' Linear first-order analysis of the frame for each load case 1..NCAS. Returns 0 on success
        ''' and sets CONVERGEANA(cas) = True; any other value comes with a message in TextErr.
        ''' Results (allocated here, 1-based):
        ''' REACT(cas, DDL, noeud): support reactions in the global axes (Y up), spring forces included;
        ''' DEPT(cas, DDL, noeud): U, deflection (positive downward, the sense of the program's w_zz,
        ''' which counts loads positive downward), rotation;
        ''' SOLLIC(cas, 1..3, 1..2, barre): N (tension positive), V and M at the left (1) and right (2)
        ''' bar ends as diagram values: M positive sagging (tension on the -y side of the bar), V = dM/dx.
        ''' Second order, alpha_cr, initial rotations and internal hinges are not handled.
        ''' </summary>
        Public Function Exec(ByRef MAT As MATERIAU, ByRef NOEUDS As STR_NOEUDS, ByRef BARRES As STR_BARRES,
                             ByRef CH_NOEUDS As CHRG_NOEUDS, ByRef CH_BARRES As CHRG_BARRES,
                             ByRef OUT_NOEUDS As RES_NOEUDS, ByRef OUT_BARRES As RES_BARRES,
                             ByRef TYPE_ANALYSE As TYPE_ANALYSE, ByRef TxtTag As Object, ByRef TextErr As String) As Integer

            Dim NNT As Integer = NOEUDS.NNT
            Dim NBT As Integer = BARRES.NBT
            Dim NCAS As Integer = Math.Max(TYPE_ANALYSE.NCAS, 1)
            Dim nDDL As Integer = 3 * NNT
            Dim i, j, b, c, d, n As Integer

            TextErr = String.Empty
            If NNT < 2 OrElse NBT < 1 OrElse NOEUDS.X Is Nothing OrElse NOEUDS.RESN Is Nothing OrElse BARRES.JEXB Is Nothing _
                OrElse BARRES.SECT Is Nothing OrElse BARRES.XIN Is Nothing Then
                TextErr = "Analys2D: incomplete nodes or bars data."
                Return 1
            End If
            If MAT.E <= 0 Then
                TextErr = "Analys2D: Young's modulus must be positive."
                Return 2
            End If
            For c = 1 To NCAS
                If TYPE_ANALYSE.SECONDORDRE IsNot Nothing AndAlso TYPE_ANALYSE.SECONDORDRE.Length > c AndAlso TYPE_ANALYSE.SECONDORDRE(c) Then
                    TextErr = "Analys2D: second-order analysis is not handled by this replacement."
                    Return 3
                End If
            Next c
            If BARRES.RESB IsNot Nothing Then
                For b = 1 To NBT
                    If BARRES.RESB(1, b) <> -1 OrElse BARRES.RESB(2, b) <> -1 Then
                        TextErr = "Analys2D: released bar ends are not handled by this replacement (bar " & b & ")."
                        Return 4
                    End If
                Next b
            End If

            'GEOMETRIE DES BARRES
            Dim L(NBT), cs(NBT), sn(NBT), EA(NBT), EI(NBT) As Double
            For b = 1 To NBT
                Dim n1 As Integer = BARRES.JEXB(1, b), n2 As Integer = BARRES.JEXB(2, b)
                Dim dx As Double = NOEUDS.X(n2) - NOEUDS.X(n1)
                Dim dy As Double = 0
                If NOEUDS.Y IsNot Nothing Then dy = NOEUDS.Y(n2) - NOEUDS.Y(n1)
                L(b) = Math.Sqrt(dx * dx + dy * dy)
                If L(b) <= 0 Then
                    TextErr = "Analys2D: bar " & b & " has zero length."
                    Return 5
                End If
                cs(b) = dx / L(b) : sn(b) = dy / L(b)
                EA(b) = MAT.E * BARRES.SECT(b)
                EI(b) = MAT.E * BARRES.XIN(b)
            Next b

            'MATRICE DE RIGIDITE GLOBALE
            Dim KG(nDDL, nDDL) As Double
            For b = 1 To NBT
                Dim kg6 As Double(,) = GlobalStiffness(EA(b), EI(b), L(b), cs(b), sn(b))
                Dim dofs As Integer() = BarDofs(BARRES.JEXB(1, b), BARRES.JEXB(2, b))
                For i = 0 To 5
                    For j = 0 To 5
                        KG(dofs(i), dofs(j)) += kg6(i, j)
                    Next j
                Next i
            Next b
            'ressorts aux noeuds
            For n = 1 To NNT
                For d = 1 To 3
                    If NOEUDS.RESN(d, n) > 0 Then KG(3 * (n - 1) + d, 3 * (n - 1) + d) += NOEUDS.RESN(d, n)
                Next d
            Next n

            'ALLOCATION DES RESULTATS
            OUT_NOEUDS.REACT = New Double(NCAS, 3, NNT) {}
            OUT_NOEUDS.DEPT = New Double(NCAS, 3, NNT) {}
            OUT_BARRES.SOLLIC = New Double(NCAS, 3, 2, NBT) {}
            If TYPE_ANALYSE.CONVERGEANA Is Nothing OrElse TYPE_ANALYSE.CONVERGEANA.Length <= NCAS Then TYPE_ANALYSE.CONVERGEANA = New Boolean(NCAS) {}
            If TYPE_ANALYSE.CONVERGEACR Is Nothing OrElse TYPE_ANALYSE.CONVERGEACR.Length <= NCAS Then TYPE_ANALYSE.CONVERGEACR = New Boolean(NCAS) {}
            If TYPE_ANALYSE.ALPHACR Is Nothing OrElse TYPE_ANALYSE.ALPHACR.Length <= NCAS Then TYPE_ANALYSE.ALPHACR = New Double(NCAS) {}

            For c = 1 To NCAS
                'VECTEUR DES CHARGES : charges nodales + charges nodales equivalentes (repere local par barre)
                Dim F(nDDL) As Double
                Dim Feq As Double()() = New Double(NBT)() {}
                If CH_NOEUDS.FN IsNot Nothing Then
                    For n = 1 To NNT
                        For d = 1 To 3
                            F(3 * (n - 1) + d) += CH_NOEUDS.FN(c, d, n)
                        Next d
                    Next n
                End If
                For b = 1 To NBT
                    Feq(b) = EquivalentLoads(CH_BARRES, c, b, L(b), cs(b), sn(b), EA(b) * MAT.ALPHAT)
                    Dim fg As Double() = ToGlobal(Feq(b), cs(b), sn(b))
                    Dim dofs As Integer() = BarDofs(BARRES.JEXB(1, b), BARRES.JEXB(2, b))
                    For i = 0 To 5
                        F(dofs(i)) += fg(i)
                    Next i
                Next b

                'CONDITIONS AUX LIMITES : DDL bloques supprimes (ligne et colonne nulles, 1 en diagonale)
                Dim A(nDDL, nDDL), rhs(nDDL) As Double
                Dim fixe(nDDL) As Boolean
                For n = 1 To NNT
                    For d = 1 To 3
                        fixe(3 * (n - 1) + d) = (NOEUDS.RESN(d, n) = -1)
                    Next d
                Next n
                For i = 1 To nDDL
                    For j = 1 To nDDL
                        If fixe(i) OrElse fixe(j) Then
                            A(i, j) = If(i = j, 1.0, 0.0)
                        Else
                            A(i, j) = KG(i, j)
                        End If
                    Next j
                    rhs(i) = If(fixe(i), 0.0, F(i))
                Next i

                Dim U As Double() = Solve(A, rhs, nDDL)
                If U Is Nothing Then
                    TextErr = "Analys2D: the structure is a mechanism (singular stiffness matrix)."
                    Return 6
                End If

                'REACTIONS = K.U - F sur les DDL bloques, et -k.U pour les ressorts
                For n = 1 To NNT
                    For d = 1 To 3
                        i = 3 * (n - 1) + d
                        If fixe(i) Then
                            Dim r As Double = -F(i)
                            For j = 1 To nDDL
                                r += KG(i, j) * U(j)
                            Next j
                            OUT_NOEUDS.REACT(c, d, n) = r
                        ElseIf NOEUDS.RESN(d, n) > 0 Then
                            OUT_NOEUDS.REACT(c, d, n) = -NOEUDS.RESN(d, n) * U(i)
                        End If
                        OUT_NOEUDS.DEPT(c, d, n) = U(i)
                    Next d
                    'fleche comptee positive vers le bas, comme w_zz du programme
                    OUT_NOEUDS.DEPT(c, 2, n) = -U(3 * (n - 1) + 2)
                Next n

                'EFFORTS AUX EXTREMITES DES BARRES : f = k.u - feq (repere local), puis valeurs du diagramme
                For b = 1 To NBT
                    Dim dofs As Integer() = BarDofs(BARRES.JEXB(1, b), BARRES.JEXB(2, b))
                    Dim ug(5) As Double
                    For i = 0 To 5
                        ug(i) = U(dofs(i))
                    Next i
                    Dim ul As Double() = ToLocal(ug, cs(b), sn(b))
                    Dim kl As Double(,) = LocalStiffness(EA(b), EI(b), L(b))
                    Dim fb(5) As Double
                    For i = 0 To 5
                        fb(i) = -Feq(b)(i)
                        For j = 0 To 5
                            fb(i) += kl(i, j) * ul(j)
                        Next j
                    Next i
                    OUT_BARRES.SOLLIC(c, 1, 1, b) = -fb(0)      'N gauche (traction positive)
                    OUT_BARRES.SOLLIC(c, 1, 2, b) = fb(3)       'N droite
                    OUT_BARRES.SOLLIC(c, 2, 1, b) = fb(1)       'V gauche = dM/dx
                    OUT_BARRES.SOLLIC(c, 2, 2, b) = -fb(4)      'V droite
                    OUT_BARRES.SOLLIC(c, 3, 1, b) = -fb(2)      'M gauche (positif en travee)
                    OUT_BARRES.SOLLIC(c, 3, 2, b) = fb(5)       'M droite
                Next b

                TYPE_ANALYSE.CONVERGEANA(c) = True
                TYPE_ANALYSE.CONVERGEACR(c) = False
            Next c

            Return 0
        End Function

        'Numeros des DDL globaux (1..3*NNT) d'une barre : U, V, rotation du noeud gauche puis du noeud droit
        Private Shared Function BarDofs(ByVal n1 As Integer, ByVal n2 As Integer) As Integer()
            Return New Integer() {3 * n1 - 2, 3 * n1 - 1, 3 * n1, 3 * n2 - 2, 3 * n2 - 1, 3 * n2}
        End Function

        'Matrice de rigidite locale d'un element de portique plan (u1, v1, r1, u2, v2, r2)
        Private Shared Function LocalStiffness(ByVal EA As Double, ByVal EI As Double, ByVal L As Double) As Double(,)
            Dim k(5, 5) As Double
            Dim a As Double = EA / L
            Dim b1 As Double = 12 * EI / L ^ 3, b2 As Double = 6 * EI / L ^ 2, b3 As Double = 4 * EI / L, b4 As Double = 2 * EI / L
            k(0, 0) = a : k(0, 3) = -a : k(3, 0) = -a : k(3, 3) = a
            k(1, 1) = b1 : k(1, 2) = b2 : k(1, 4) = -b1 : k(1, 5) = b2
            k(2, 1) = b2 : k(2, 2) = b3 : k(2, 4) = -b2 : k(2, 5) = b4
            k(4, 1) = -b1 : k(4, 2) = -b2 : k(4, 4) = b1 : k(4, 5) = -b2
            k(5, 1) = b2 : k(5, 2) = b4 : k(5, 4) = -b2 : k(5, 5) = b3
            Return k
        End Function

        Private Shared Function GlobalStiffness(ByVal EA As Double, ByVal EI As Double, ByVal L As Double, ByVal c As Double, ByVal s As Double) As Double(,)
            Dim kl As Double(,) = LocalStiffness(EA, EI, L)
            Dim T As Double(,) = Rotation(c, s)
            Dim kg(5, 5) As Double
            'kg = Tt . kl . T
            For i As Integer = 0 To 5
                For j As Integer = 0 To 5
                    Dim sum As Double = 0
                    For p As Integer = 0 To 5
                        For q As Integer = 0 To 5
                            sum += T(p, i) * kl(p, q) * T(q, j)
                        Next q
                    Next p
                    kg(i, j) = sum
                Next j
            Next i
            Return kg
        End Function

        'Matrice de passage global -> local
        Private Shared Function Rotation(ByVal c As Double, ByVal s As Double) As Double(,)
            Dim T(5, 5) As Double
            For e As Integer = 0 To 3 Step 3
                T(e, e) = c : T(e, e + 1) = s
                T(e + 1, e) = -s : T(e + 1, e + 1) = c
                T(e + 2, e + 2) = 1
            Next e
            Return T
        End Function

        Private Shared Function ToLocal(ByVal v As Double(), ByVal c As Double, ByVal s As Double) As Double()
            Dim T As Double(,) = Rotation(c, s)
            Dim r(5) As Double
            For i As Integer = 0 To 5
                For j As Integer = 0 To 5
                    r(i) += T(i, j) * v(j)
                Next j
            Next i
            Return r
        End Function

        Private Shared Function ToGlobal(ByVal v As Double(), ByVal c As Double, ByVal s As Double) As Double()
            Dim T As Double(,) = Rotation(c, s)
            Dim r(5) As Double
            For i As Integer = 0 To 5
                For j As Integer = 0 To 5
                    r(i) += T(j, i) * v(j)
                Next j
            Next i
            Return r
        End Function

        'Fonctions de forme (abscisse relative t) : axiales (0,3) et hermitiennes (1,2,4,5), et leurs derivees en x
        Private Shared Function Shape(ByVal t As Double, ByVal L As Double) As Double()
            Return New Double() {1 - t, 1 - 3 * t ^ 2 + 2 * t ^ 3, L * (t - 2 * t ^ 2 + t ^ 3), t, 3 * t ^ 2 - 2 * t ^ 3, L * (-t ^ 2 + t ^ 3)}
        End Function
        Private Shared Function ShapeDx(ByVal t As Double, ByVal L As Double) As Double()
            Return New Double() {-1 / L, (-6 * t + 6 * t ^ 2) / L, 1 - 4 * t + 3 * t ^ 2, 1 / L, (6 * t - 6 * t ^ 2) / L, -2 * t + 3 * t ^ 2}
        End Function

        ''' <summary>
        ''' Equivalent nodal loads of a bar in its local axes (u1, v1, r1, u2, v2, r2): work-equivalent
        ''' loads of the point forces and moments, of the trapezoidal loads (3-point Gauss, exact for a
        ''' linear load on cubic shape functions) and of a uniform temperature. Load components are
        ''' given in the global axes and turned into the bar axes.
        ''' </summary>
        Private Shared Function EquivalentLoads(ByRef CH As CHRG_BARRES, ByVal c As Integer, ByVal b As Integer, ByVal L As Double,
                                                ByVal cs As Double, ByVal sn As Double, ByVal EAalpha As Double) As Double()
            Dim f(5) As Double
            Dim i, k As Integer
            Dim N, dN As Double()

            'charges ponctuelles
            If CH.NCC IsNot Nothing Then
                For k = 1 To CH.NCC(c, b)
                    Dim t As Double = CH.XFC(c, k, b)
                    Dim px As Double = 0, py As Double = 0, mz As Double = 0
                    If CH.FCX IsNot Nothing Then px = CH.FCX(c, k, b)
                    If CH.FCY IsNot Nothing Then py = CH.FCY(c, k, b)
                    If CH.FCZ IsNot Nothing Then mz = CH.FCZ(c, k, b)
                    Dim pl As Double = cs * px + sn * py, ql As Double = -sn * px + cs * py
                    N = Shape(t, L) : dN = ShapeDx(t, L)
                    f(0) += N(0) * pl : f(3) += N(3) * pl
                    For Each i In New Integer() {1, 2, 4, 5}
                        f(i) += N(i) * ql + dN(i) * mz
                    Next i
                Next k
            End If

            'charges reparties trapezoidales
            If CH.NCR IsNot Nothing Then
                Dim gp As Double() = {-Math.Sqrt(0.6), 0, Math.Sqrt(0.6)}
                Dim gw As Double() = {5.0 / 9, 8.0 / 9, 5.0 / 9}
                For k = 1 To CH.NCR(c, b)
                    Dim t1 As Double = CH.XFR1(c, k, b), t2 As Double = CH.XFR2(c, k, b)
                    If t2 - t1 <= 0 Then Continue For
                    Dim qx1 As Double = 0, qx2 As Double = 0
                    If CH.FRX1 IsNot Nothing Then qx1 = CH.FRX1(c, k, b)
                    If CH.FRX2 IsNot Nothing Then qx2 = CH.FRX2(c, k, b)
                    Dim qy1 As Double = CH.FRY1(c, k, b), qy2 As Double = CH.FRY2(c, k, b)
                    For g As Integer = 0 To 2
                        Dim s As Double = (1 + gp(g)) / 2
                        Dim t As Double = t1 + (t2 - t1) * s
                        Dim w As Double = gw(g) / 2 * (t2 - t1) * L
                        Dim qx As Double = qx1 + (qx2 - qx1) * s, qy As Double = qy1 + (qy2 - qy1) * s
                        Dim pl As Double = cs * qx + sn * qy, ql As Double = -sn * qx + cs * qy
                        N = Shape(t, L)
                        f(0) += w * N(0) * pl : f(3) += w * N(3) * pl
                        For Each i In New Integer() {1, 2, 4, 5}
                            f(i) += w * N(i) * ql
                        Next i
                    Next g
                Next k
            End If

            'temperature uniforme de la barre (allongement libre bloque)
            If CH.TEMPB IsNot Nothing AndAlso EAalpha <> 0 Then
                f(0) -= EAalpha * CH.TEMPB(c, b)
                f(3) += EAalpha * CH.TEMPB(c, b)
            End If
            Return f
        End Function

        'Resolution de A.x = b (Gauss avec pivot partiel), indices 1..n ; Nothing si la matrice est singuliere
        Private Shared Function Solve(ByVal A As Double(,), ByVal b As Double(), ByVal n As Integer) As Double()
            Dim i, j, k As Integer
            Dim amax As Double = 0
            For i = 1 To n
                For j = 1 To n
                    amax = Math.Max(amax, Math.Abs(A(i, j)))
                Next j
            Next i
            For k = 1 To n
                Dim p As Integer = k
                For i = k + 1 To n
                    If Math.Abs(A(i, k)) > Math.Abs(A(p, k)) Then p = i
                Next i
                If Math.Abs(A(p, k)) <= 0.000000000001 * amax Then Return Nothing
                If p <> k Then
                    For j = 1 To n
                        Dim tmp As Double = A(k, j) : A(k, j) = A(p, j) : A(p, j) = tmp
                    Next j
                    Dim tb As Double = b(k) : b(k) = b(p) : b(p) = tb
                End If
                For i = k + 1 To n
                    Dim m As Double = A(i, k) / A(k, k)
                    If m <> 0 Then
                        For j = k To n
                            A(i, j) -= m * A(k, j)
                        Next j
                        b(i) -= m * b(k)
                    End If
                Next i
            Next k
            Dim x(n) As Double
            For i = n To 1 Step -1
                Dim s As Double = b(i)
                For j = i + 1 To n
                    s -= A(i, j) * x(j)
                Next j
                x(i) = s / A(i, i)
            Next i
            Return x
        End Function

    End Class

End Namespace
