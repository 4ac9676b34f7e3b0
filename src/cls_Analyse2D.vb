' Gathers the material, node, bar, load, result and analysis-option structures of a
' two-dimensional analysis so that Launch can hand them together to the imported analysis class's
' Exec, whose return code is kept in CodErr. The copy constructor duplicates an existing instance
' array by array, so later edits to the copy's cloned arrays leave the source untouched. The
' read-only properties expose element 1 of the convergence and ALPHACR arrays. AngleBarre reads
' the node coordinates, indexed from 1, to give the slope angle of the node polyline at a given
' abscissa.
Imports System
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DllNET_Analys2D.Analys2D

Public Class cls_Analyse2D
    Public MAT As MATERIAU
    Public NOEUDS As STR_NOEUDS
    Public BARRES As New STR_BARRES
    Public CH_NOEUDS As CHRG_NOEUDS
    Public CH_BARRES As CHRG_BARRES
    Public OUT_NOEUDS As RES_NOEUDS
    Public OUT_BARRES As RES_BARRES
    Public TYPE_ANALYSE As New TYPE_ANALYSE

    ''' <summary>
    ''' CodErr receives Exec's integer return value on each Launch; TextErr is emptied at the start
    ''' of Launch and passed to Exec alongside the structures.
    ''' </summary>
    Public CodErr As Integer
    Public TextErr As String

    ''' <summary>
    ''' Sets the node, bar and load-case counts and ALPHAT to zero, so a new instance describes an
    ''' empty model until its data are filled in.
    ''' </summary>
    Public Sub New()
        Me.MAT.ALPHAT = 0
        Me.NOEUDS.NNT = 0
        Me.BARRES.NBT = 0
        Me.TYPE_ANALYSE.NCAS = 0
    End Sub
    ''' <summary>
    ''' Scalar counts and flags are assigned directly, and each array is cloned only when the source
    ''' holds one, so a Nothing array in the source leaves the matching field of the new instance at
    ''' its default. Clone gives each array of numbers or Booleans its own storage, so later edits
    ''' to either instance's arrays do not reach the other.
    ''' </summary>
    Public Sub New(ByVal MyAnalyse2D As cls_Analyse2D)
        With MyAnalyse2D
            Me.MAT = .MAT
            Me.CodErr = .CodErr
            Me.TextErr = .TextErr
            Me.MAT.E = .MAT.E
            Me.MAT.ALPHAT = .MAT.ALPHAT
            Me.NOEUDS.NNT = .NOEUDS.NNT
            If (.NOEUDS.RESN IsNot Nothing) Then Me.NOEUDS.RESN = CType(.NOEUDS.RESN.Clone, Double(,))
            If (.NOEUDS.X IsNot Nothing) Then Me.NOEUDS.X = CType(.NOEUDS.X.Clone, Double())
            If (.NOEUDS.Y IsNot Nothing) Then Me.NOEUDS.Y = CType(.NOEUDS.Y.Clone, Double())

            Me.BARRES.NBT = .BARRES.NBT
            If (.BARRES.JEXB IsNot Nothing) Then Me.BARRES.JEXB = CType(.BARRES.JEXB.Clone, Integer(,))
            If (.BARRES.SECT IsNot Nothing) Then Me.BARRES.SECT = CType(.BARRES.SECT.Clone, Double())
            If (.BARRES.XIN IsNot Nothing) Then Me.BARRES.XIN = CType(.BARRES.XIN.Clone, Double())
            If (.BARRES.RESB IsNot Nothing) Then Me.BARRES.RESB = CType(.BARRES.RESB.Clone, Double(,))
            If (.BARRES.OM0 IsNot Nothing) Then Me.BARRES.OM0 = CType(.BARRES.OM0.Clone, Double())
            If (.BARRES.NBTRONC IsNot Nothing) Then Me.BARRES.NBTRONC = CType(.BARRES.NBTRONC.Clone, Integer())

            If (.CH_NOEUDS.FN IsNot Nothing) Then Me.CH_NOEUDS.FN = CType(.CH_NOEUDS.FN.Clone, Double(,,))
            If (.CH_BARRES.NCC IsNot Nothing) Then Me.CH_BARRES.NCC = CType(.CH_BARRES.NCC.Clone, Integer(,))
            If (.CH_BARRES.FCX IsNot Nothing) Then Me.CH_BARRES.FCX = CType(.CH_BARRES.FCX.Clone, Double(,,))
            If (.CH_BARRES.FCY IsNot Nothing) Then Me.CH_BARRES.FCY = CType(.CH_BARRES.FCY.Clone, Double(,,))
            If (.CH_BARRES.FCZ IsNot Nothing) Then Me.CH_BARRES.FCZ = CType(.CH_BARRES.FCZ.Clone, Double(,,))
            If (.CH_BARRES.XFC IsNot Nothing) Then Me.CH_BARRES.XFC = CType(.CH_BARRES.XFC.Clone, Double(,,))
            If (.CH_BARRES.NCR IsNot Nothing) Then Me.CH_BARRES.NCR = CType(.CH_BARRES.NCR.Clone, Integer(,))
            If (.CH_BARRES.FRX1 IsNot Nothing) Then Me.CH_BARRES.FRX1 = CType(.CH_BARRES.FRX1.Clone, Double(,,))
            If (.CH_BARRES.FRX2 IsNot Nothing) Then Me.CH_BARRES.FRX2 = CType(.CH_BARRES.FRX2.Clone, Double(,,))
            If (.CH_BARRES.FRY1 IsNot Nothing) Then Me.CH_BARRES.FRY1 = CType(.CH_BARRES.FRY1.Clone, Double(,,))
            If (.CH_BARRES.FRY2 IsNot Nothing) Then Me.CH_BARRES.FRY2 = CType(.CH_BARRES.FRY2.Clone, Double(,,))
            If (.CH_BARRES.XFR1 IsNot Nothing) Then Me.CH_BARRES.XFR1 = CType(.CH_BARRES.XFR1.Clone, Double(,,))
            If (.CH_BARRES.XFR2 IsNot Nothing) Then Me.CH_BARRES.XFR2 = CType(.CH_BARRES.XFR2.Clone, Double(,,))
            If (.CH_BARRES.NBTR IsNot Nothing) Then Me.CH_BARRES.NBTR = CType(.CH_BARRES.NBTR.Clone, Integer(,))
            If (.CH_BARRES.TEMPB IsNot Nothing) Then Me.CH_BARRES.TEMPB = CType(.CH_BARRES.TEMPB.Clone, Double(,))

            If (.OUT_NOEUDS.REACT IsNot Nothing) Then Me.OUT_NOEUDS.REACT = CType(.OUT_NOEUDS.REACT.Clone, Double(,,))
            If (.OUT_NOEUDS.DEPT IsNot Nothing) Then Me.OUT_NOEUDS.DEPT = CType(.OUT_NOEUDS.DEPT.Clone, Double(,,))

            If (.OUT_BARRES.NSINT IsNot Nothing) Then Me.OUT_BARRES.NSINT = CType(.OUT_BARRES.NSINT.Clone, Integer(,))
            If (.OUT_BARRES.NSINTRI IsNot Nothing) Then Me.OUT_BARRES.NSINTRI = CType(.OUT_BARRES.NSINTRI.Clone, Integer(,,))
            If (.OUT_BARRES.JSOLM IsNot Nothing) Then Me.OUT_BARRES.JSOLM = CType(.OUT_BARRES.JSOLM.Clone, Integer(,,,))
            If (.OUT_BARRES.SOLLIC IsNot Nothing) Then Me.OUT_BARRES.SOLLIC = CType(.OUT_BARRES.SOLLIC.Clone, Double(,,,))
            If (.OUT_BARRES.XF IsNot Nothing) Then Me.OUT_BARRES.XF = CType(.OUT_BARRES.XF.Clone, Double(,,))
            If (.OUT_BARRES.ROTEX IsNot Nothing) Then Me.OUT_BARRES.ROTEX = CType(.OUT_BARRES.ROTEX.Clone, Double(,,))
            If (.OUT_BARRES.OMT IsNot Nothing) Then Me.OUT_BARRES.OMT = CType(.OUT_BARRES.OMT.Clone, Double(,))

            ' NCAS and CONSTANTMATRIX are plain values and need no null check, unlike the per-case
            ' arrays that are cloned around them.
            Me.TYPE_ANALYSE.NCAS = .TYPE_ANALYSE.NCAS
            If (.TYPE_ANALYSE.NBITERSOMAX IsNot Nothing) Then Me.TYPE_ANALYSE.NBITERSOMAX = CType(.TYPE_ANALYSE.NBITERSOMAX.Clone, Integer())
            If (.TYPE_ANALYSE.SECONDORDRE IsNot Nothing) Then Me.TYPE_ANALYSE.SECONDORDRE = CType(.TYPE_ANALYSE.SECONDORDRE.Clone, Boolean())
            If (.TYPE_ANALYSE.TOLERSO IsNot Nothing) Then Me.TYPE_ANALYSE.TOLERSO = CType(.TYPE_ANALYSE.TOLERSO.Clone, Double())
            Me.TYPE_ANALYSE.CONSTANTMATRIX = .TYPE_ANALYSE.CONSTANTMATRIX
            If (.TYPE_ANALYSE.CONVERGEANA IsNot Nothing) Then Me.TYPE_ANALYSE.CONVERGEANA = CType(.TYPE_ANALYSE.CONVERGEANA.Clone, Boolean())
            If (.TYPE_ANALYSE.CONVERGEACR IsNot Nothing) Then Me.TYPE_ANALYSE.CONVERGEACR = CType(.TYPE_ANALYSE.CONVERGEACR.Clone, Boolean())
            If (.TYPE_ANALYSE.ALPHACR IsNot Nothing) Then Me.TYPE_ANALYSE.ALPHACR = CType(.TYPE_ANALYSE.ALPHACR.Clone, Double())

        End With
    End Sub

    ''' <summary>
    ''' This property and the next two read only element 1 of their array; each throws
    ''' NullReferenceException while that array is Nothing.
    ''' </summary>
    Public ReadOnly Property lAnalyse2D_Convergent() As Boolean
        Get
            Return Me.TYPE_ANALYSE.CONVERGEANA(1)
        End Get
    End Property
    Public ReadOnly Property lAlphaCr_Converge() As Boolean
        Get
            Return Me.TYPE_ANALYSE.CONVERGEACR(1)
        End Get
    End Property
    Public ReadOnly Property AlphaCr() As Double
        Get
            Return Me.TYPE_ANALYSE.ALPHACR(1)
        End Get
    End Property
    ''' <summary>
    ''' Runs the analysis on a fresh analyser object, passing every structure of this instance
    ''' together with TxtTag and TextErr, and drops the analyser once Exec returns.
    ''' </summary>
    Public Sub Launch(ByRef TxtTag As Object)
        Dim MyAcier As New DllNET_Analys2D.Analys2D
        ' Emptied first so that a message left by a previous Launch is not carried into this call.
        Me.TextErr = String.Empty
        Me.CodErr = MyAcier.Exec(Me.MAT, Me.NOEUDS, Me.BARRES, Me.CH_NOEUDS, Me.CH_BARRES, Me.OUT_NOEUDS, Me.OUT_BARRES, Me.TYPE_ANALYSE, TxtTag, Me.TextErr)
        MyAcier = Nothing
    End Sub
    ''' <summary>
    ''' Returns, in radians between -π/2 and π/2, the angle of the straight segment joining two
    ''' consecutive nodes around abscissa x. A node within 1e-5 of x selects the segment starting at
    ''' it, except the last node, which selects the segment ending at it. Otherwise the segment with
    ''' X(i) &lt; x &lt; X(i+1) is used, so nodes are expected in increasing X order. Example: X =
    ''' 0, 2, 4 and Y = 0, 1, 1 give slope 0.5 and about 0.4636 for x = 1, and slope 0 for x = 4
    ''' through the last-node rule.
    ''' </summary>
    Public Function AngleBarre(ByVal x As Double) As Double
        Dim i As Integer, Izero As Boolean, ind As Integer

        Izero = False
        ind = -1
        For i = 1 To Me.NOEUDS.NNT
            If Math.Abs(Me.NOEUDS.X(i) - x) <= 10 ^ -5 Then
                Izero = True
                ind = i
                ' Stepping back one keeps ind + 1 within 1..NNT.
                If (ind = Me.NOEUDS.NNT) Then
                    ind = ind - 1
                End If
                Exit For
            End If
        Next i
        ' Reached only when no node matched; the strict inequalities leave out the node values
        ' themselves, which the first loop already handles.
        If (Not Izero) Then
            For i = 1 To Me.NOEUDS.NNT - 1
                If Me.NOEUDS.X(i) < x AndAlso x < Me.NOEUDS.X(i + 1) Then
                    ind = i
                    Exit For
                End If
            Next i
        End If
        ' Atan of rise over run; a vertical segment with unequal Y makes the Double division
        ' infinite, and Atan then gives ±π/2.
        Return Math.Atan((Me.NOEUDS.Y(ind + 1) - Me.NOEUDS.Y(ind)) / (Me.NOEUDS.X(ind + 1) - Me.NOEUDS.X(ind)))
    End Function

End Class
