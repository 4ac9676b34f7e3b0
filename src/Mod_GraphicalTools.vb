Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

''' <summary>
''' Every helper here maps world coordinates to pixels through the strucAffichage record it receives
''' (CRed scale, uOri/vOri pixel origin, XpMin/YpMin world origin), so a frame from
''' GetParametresAffichage must exist before anything is drawn; the text and label helpers also read
''' the shared MyFontCotation font and format values with GetStringInUnit.
''' </summary>
Module Mod_GraphicalTools


    ''' <summary>
    ''' Vertical anchoring for AddTexte and AddTexteFond: Bottom puts the given point on the text's
    ''' lower edge (the string is drawn one full height above it), Middle centres the text on it,
    ''' and Top hangs the text below it.
    ''' </summary>
    Public Enum VerticalAlignement
        Bottom
        Middle
        Top
    End Enum


    '****************************************************************************
    'Add GENERAL LINK in the current graph
    'Parameters
    'xo,yo:coordinates of point origin in the reference system
    'xe,ye:coordinates of extrimities point
    'MyGr: Graphics support
    'MyPen: Pen used for drawing
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddLigne(ByRef MyGr As Graphics, ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, ByVal ParAff As strucAffichage)
        ' Both ends go through xEcran/yEcran, so the segment follows the current frame, including
        ' its upward y axis; this overload always draws with the fixed black pen.
        Dim xD, xF As Single
        Dim yD, yF As Single

        '----------------------------------------------------------------------------
        xD = xEcran(ParAff, xo)
        xF = xEcran(ParAff, xe)
        yD = yEcran(ParAff, yo)
        yF = yEcran(ParAff, ye)
        MyGr.DrawLine(Pens.Black, xD, yD, xF, yF)

    End Sub

    ''' <summary>
    ''' Same mapping as the black-pen overload, but the caller's pen is used as given and not
    ''' disposed here, so its width and dash style carry into the line; AddCotation,
    ''' AddDistributedFleche and DrawMNInteraction rely on this.
    ''' </summary>
    Public Sub AddLigne(ByRef MyGr As Graphics, ByRef MyPen As Pen, ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, ByVal ParAff As strucAffichage)
        Dim xD, xF As Single
        Dim yD, yF As Single

        '----------------------------------------------------------------------------
        xD = xEcran(ParAff, xo)
        xF = xEcran(ParAff, xe)
        yD = yEcran(ParAff, yo)
        yF = yEcran(ParAff, ye)
        MyGr.DrawLine(MyPen, xD, yD, xF, yF)

    End Sub



    '****************************************************************************
    'Add FULL RECTANGLE in the current graph
    'Parameters
    'xo,yo:coordinates of rectangle origin in the reference system
    'xe,ye:coordinates of extrimities point
    'MyGr: Graphics support
    'MyBrush: Brush for full filling
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddRectanglePlein(ByRef MyGr As Graphics, ByVal MyColor As Color, ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, ByVal ParAff As strucAffichage, ByVal booContour As Boolean)
        ' The brush is created here and disposed right after the call, so this overload owns it;
        ' when an outline is asked for it is always Pens.Black.
        Dim MyBrush As SolidBrush = New SolidBrush(MyColor)
        ' True is passed for filling, so this overload never draws an outline-only rectangle.
        AddRectanglePlein(MyGr, MyBrush, Pens.Black, xo, yo, xe, ye, ParAff, True, booContour)
        MyBrush.Dispose()
    End Sub

    ''' <summary>
    ''' The corners may be given in any order: after mapping, the top-left corner is the smaller
    ''' screen value on each axis and the size is the absolute difference, which also absorbs the y
    ''' flip where a higher world y gives a smaller pixel y.
    ''' </summary>
    Public Sub AddRectanglePlein(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal MyPen As Pen, ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, ByVal ParAff As strucAffichage, ByVal booRemplissage As Boolean, ByVal booContour As Boolean)
        Dim xD, xF As Single
        Dim yD, yF As Single

        '----------------------------------------------------------------------------
        xD = xEcran(ParAff, xo)
        xF = xEcran(ParAff, xe)
        yD = yEcran(ParAff, yo)
        yF = yEcran(ParAff, ye)
        If booRemplissage Then
            ' Example: if yo maps to pixel row 200 and ye to 150, the rectangle starts at row 150
            ' with a height of 50, whichever world point came first.
            MyGr.FillRectangle(MyBrush, Math.Min(xD, xF), Math.Min(yD, yF), Math.Abs(xF - xD), Math.Abs(yF - yD))
        End If
        If booContour Then
            MyGr.DrawRectangle(MyPen, Math.Min(xD, xF), Math.Min(yD, yF), Math.Abs(xF - xD), Math.Abs(yF - yD))
        End If

    End Sub


    '****************************************************************************
    'Add EMPTY CIRCLE in the current graph
    'Parameters
    'xc,yc:coordinates of circle center in the reference system
    'Diametre: Circle diameter
    'MyGr: Graphics support
    'MyPen: Pen for circle drawing
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddCercleCreux(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal xC As Double, ByVal yC As Double, ByVal Diametre As Double, ByVal ParAff As strucAffichage)
        ' The centre is mapped as a point, but the diameter is only multiplied by CRed because a
        ' length needs no origin shift; DrawEllipse takes a bounding box, hence the half-size
        ' offsets from the centre.
        Dim xEye As Single
        Dim yEye As Single
        Dim Taille As Single

        '----------------------------------------------------------------------------
        xEye = xEcran(ParAff, xC)
        yEye = yEcran(ParAff, yC)
        ' Example: Diametre 0.02 at CRed 5000 gives a 100-pixel circle whose box starts 50 pixels
        ' left of and above the centre.
        Taille = ParAff.CRed * Diametre

        MyGr.DrawEllipse(MyPen, xEye - Taille / 2, yEye - Taille / 2, Taille, Taille)

    End Sub
    '****************************************************************************
    'Add FULL CIRCLE in the current graph
    'Parameters
    'xc,yc:coordinates of circle center in the reference system
    'Diametre: Circle diameter
    'MyGr: Graphics support
    'MyBrush: Brush for circle filling
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddCerclePlein(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal xC As Double, ByVal yC As Double, ByVal Diametre As Double, ByVal ParAff As strucAffichage, ByVal booContour As Boolean)
        Dim xEye As Single
        Dim yEye As Single
        Dim Taille As Single
        '----------------------------------------------------------------------------
        xEye = xEcran(ParAff, xC)
        yEye = yEcran(ParAff, yC)
        Taille = ParAff.CRed * Diametre

        ' The disc is filled first and outlined afterwards so the black edge stays visible over
        ' the fill; the outline colour is fixed and not taken from the brush.
        MyGr.FillEllipse(MyBrush, xEye - Taille / 2, yEye - Taille / 2, Taille, Taille)
        If booContour Then
            MyGr.DrawEllipse(Pens.Black, xEye - Taille / 2, yEye - Taille / 2, Taille, Taille)
        End If
    End Sub

    '****************************************************************************
    'Add removed part of PA/PB/PC section in the current graph
    'Parameters
    'xc,yc:coordinates of circle center in the reference system
    'Dext: Circle external diameter
    'Dint:Circle internal diameter
    'MyGr: Graphics support
    'MyBrush: Brush for circle filling
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddTubeCirculaire(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal xC As Double, ByVal yC As Double, ByVal Dext As Double, ByVal Dint As Double, ByVal ParAff As strucAffichage)
        ' A ring is made by painting the outer disc with the brush and then a white disc over its
        ' middle, so the hole is opaque white and hides whatever was drawn beneath it; both edges
        ' are outlined last so they lie on top of the fills.
        Dim xEye As Single
        Dim yEye As Single
        Dim TailleE As Single
        Dim TailleI As Single
        '----------------------------------------------------------------------------
        xEye = xEcran(ParAff, xC)
        yEye = yEcran(ParAff, yC)
        TailleE = ParAff.CRed * Dext
        TailleI = ParAff.CRed * Dint
        MyGr.FillEllipse(MyBrush, xEye - TailleE / 2, yEye - TailleE / 2, TailleE, TailleE)
        ' If Dint is not smaller than Dext, the white disc covers the whole coloured disc and only
        ' the outlines remain.
        MyGr.FillEllipse(Brushes.White, xEye - TailleI / 2, yEye - TailleI / 2, TailleI, TailleI)
        MyGr.DrawEllipse(Pens.Black, xEye - TailleE / 2, yEye - TailleE / 2, TailleE, TailleE)
        MyGr.DrawEllipse(Pens.Black, xEye - TailleI / 2, yEye - TailleI / 2, TailleI, TailleI)
    End Sub

 
    '****************************************************************************
    'Add ARROW on the current graph with locals parameters
    'Parameters
    'xP,yP:coordinates of arrow extrimity in the reference system
    'Angle: Angle of direction in rad
    'MyGr: Graphics support
    'MyBrush: Brush for arrow filling
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddFlecheGeneral(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal xP As Single, ByVal yP As Single, ByVal Ht As Single, ByVal Epb As Single, ByVal HPointe As Single, ByVal EpPointe As Single, ByVal AlphaF As Single, ByRef ParAff As strucAffichage, ByVal lContour As Boolean, ByVal lRemplissage As Boolean, ByVal lAxe As Boolean)
        '----------------------------------------------------------------------------
        Dim Trace(6) As Point
        ' Draws a straight block arrow of total world length Ht whose tip lies at (xP,yP),
        ' optionally turned by AlphaF radians about that tip; AddFlecheForce calls it with world
        ' lengths derived from dCarac.
        Dim xt2, yt2, [xOr], yOr, xFin, yFin As Single
        Dim Ct, St As Single
        '----------------------------------------------------------------------------
        'Definition of polygonal line in local reference system of the arrow
        '----------------------------------------------------------------------------
        Trace(0).X = xEcran(ParAff, xP)
        ' Trace holds Point values, whose X and Y are Integer, so every screen coordinate is
        ' rounded to a whole pixel here and rounded again after rotation.
        Trace(0).Y = yEcran(ParAff, yP)

        ' Corners in world terms: Trace(0) is the tip, Trace(1) and Trace(6) the outer head
        ' corners HPointe above it and EpPointe apart, Trace(2) and Trace(5) where the shaft of
        ' width Epb meets the head, Trace(3) and Trace(4) the tail end Ht above the tip;
        ' unrotated, the arrow therefore points straight down onto (xP,yP).
        Trace(1).X = xEcran(ParAff, xP + EpPointe / 2)
        Trace(1).Y = yEcran(ParAff, yP + HPointe)

        Trace(2).X = xEcran(ParAff, xP + Epb / 2)
        Trace(2).Y = yEcran(ParAff, yP + HPointe)

        Trace(3).X = xEcran(ParAff, xP + Epb / 2)
        Trace(3).Y = yEcran(ParAff, yP + Ht)

        Trace(4).X = xEcran(ParAff, xP - Epb / 2)
        Trace(4).Y = yEcran(ParAff, yP + Ht)

        Trace(5).X = xEcran(ParAff, xP - Epb / 2)
        Trace(5).Y = yEcran(ParAff, yP + HPointe)

        Trace(6).X = xEcran(ParAff, xP - EpPointe / 2)
        Trace(6).Y = yEcran(ParAff, yP + HPointe)
        '----------------------------------------------------------------------------
        'Application of the rotation transformation to Trace array
        '----------------------------------------------------------------------------
        If AlphaF <> 0 Then
            Ct = Math.Cos(AlphaF)
            St = Math.Sin(AlphaF)
            ' Trace(0) is the pivot and does not move, so the loop starts at index 1.
            For i As Integer = 1 To 6
                xt2 = Trace(0).X + (Trace(i).X - Trace(0).X) * Ct - (Trace(i).Y - Trace(0).Y) * St
                yt2 = Trace(0).Y + (Trace(i).X - Trace(0).X) * St + (Trace(i).Y - Trace(0).Y) * Ct
                Trace(i).X = xt2
                Trace(i).Y = yt2
            Next
        End If
        ' Filling comes before the black outline so the edge is not painted over.
        If lRemplissage Then
            MyGr.FillPolygon(MyBrush, Trace)
        End If
        If lContour Then
            MyGr.DrawPolygon(Pens.Black, Trace)
        End If
        '----------------------------------------------------------------------------
        'Draw the Axis of the Arrow
        '----------------------------------------------------------------------------
        If lAxe Then
            ' The red axis line is computed from the unrotated tip and tail coordinates, running
            ' from the tip to the point Ht above it in world units.
            [xOr] = xEcran(ParAff, xP)
            yOr = yEcran(ParAff, yP)
            xFin = [xOr]
            yFin = yEcran(ParAff, yP + Ht)
            MyGr.DrawLine(Pens.Red, [xOr], yOr, xFin, yFin)
        End If
    End Sub
    '****************************************************************************
    'Add FLECHE/HALF TORE in the current graph with locals parameters
    'Parameters
    'xP,yP:coordinates of Punch in the reference system
    'AlphaO,AlphaE: starting and ending angle in rad
    'RayInt: Internal Radius of Pierrure
    'Epb: Width of element
    'HPointe: Height of point
    'EpPointe: Width of point
    'MyGr: Graphics support
    'MyBrush: Brush for filling
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddFlecheCourbe(ByRef MyGr As Graphics, ByVal MyBrush As Brush, ByVal xP As Single, ByVal yP As Single, ByVal AlphaO As Single, ByVal AlphaE As Single, ByVal RayInt As Single, ByVal Epb As Single, ByVal HPointe As Single, ByVal EpPointe As Single, ByRef ParAff As strucAffichage, ByVal lContour As Boolean, ByVal lRemplissage As Boolean)
        '----------------------------------------------------------------------------
        Dim Trace(18) As Point
        ' Builds a curved arrow as one closed 19-point polygon: an inner arc at radius RayInt, an
        ' outer arc at RayInt + Epb traced back the other way, then a triangular head at the
        ' AlphaO end. Angles are radians in world axes before the y flip, so a positive sweep
        ' turns counter-clockwise on screen.
        Dim dAlpha, th, dHor, dVert, dPt As Single
        Dim xP2, yP2, xp3, yp3 As Single
        '----------------------------------------------------------------------------
        dAlpha = (AlphaE - AlphaO) / 7
        ' dPt is how far the head overhangs the band on each side; with AddFlecheMoment's EpPointe
        ' = dCarac/2 and Epb = dCarac/4 it equals dCarac/8. Further down the variable is reused as
        ' a pixel length.
        dPt = (EpPointe - Epb) / 2
        '----------------------------------------------------------------------------
        'Definition of array in local orthonormal reference system
        '    (0,0) is the Center of the tube in the orthogonal pertinent plan
        '----------------------------------------------------------------------------
        'Definition of intermediate points at intrados
        '----------------------------------------------------------------------------
        For i As Integer = 0 To 7
            ' Trace(0..7) walk the inner arc from AlphaO to AlphaE while Trace(8..15) walk the
            ' outer arc from AlphaE back to AlphaO, so the outline goes round the band without
            ' crossing itself and Trace(15) ends at the AlphaO end, next to Trace(16).
            Trace(i).X = xEcran(ParAff, xP + RayInt * CSng(Math.Cos(AlphaO + i * dAlpha)))
            Trace(i).Y = yEcran(ParAff, yP + RayInt * CSng(Math.Sin(AlphaO + i * dAlpha)))
            Trace(i + 8).X = xEcran(ParAff, xP + (RayInt + Epb) * CSng(Math.Cos(AlphaE - i * dAlpha)))
            Trace(i + 8).Y = yEcran(ParAff, yP + (RayInt + Epb) * CSng(Math.Sin(AlphaE - i * dAlpha)))
        Next
        '----------------------------------------------------------------------------
        'Definition of Components of the Head Point
        '----------------------------------------------------------------------------
        xP2 = xEcran(ParAff, xP + (RayInt + Epb + dPt) * CSng(Math.Cos(AlphaO)))
        ' The head base lies radially across the band at angle AlphaO, from dPt outside the outer
        ' edge (Trace 16) to dPt inside the inner edge (Trace 18), so the head is wider than the
        ' band by 2·dPt.
        xp3 = xEcran(ParAff, xP + (RayInt - dPt) * CSng(Math.Cos(AlphaO)))
        yP2 = yEcran(ParAff, yP + (RayInt + Epb + dPt) * CSng(Math.Sin(AlphaO)))
        yp3 = yEcran(ParAff, yP + (RayInt - dPt) * CSng(Math.Sin(AlphaO)))
        Trace(16).X = xP2
        Trace(16).Y = yP2
        Trace(18).X = xp3
        Trace(18).Y = yp3

        ' dHor and dVert form the pixel vector from the outer to the inner head corner; its length
        ' replaces dPt, and turning the vector a quarter turn gives the direction in which the tip
        ' is pushed out from the middle of the base.
        dHor = xp3 - xP2
        dVert = yp3 - yP2
        dPt = Math.Sqrt(dHor ^ 2 + dVert ^ 2)
        ' th flips the tip to the correct side so it always points away from the arc, past AlphaO;
        ' the arrow therefore reads as turning from AlphaE towards AlphaO. Example: AlphaO = 0 and
        ' AlphaE = π/2 put the base on the positive x axis and the tip HPointe·CRed pixels below
        ' it on screen.
        th = 1
        If AlphaE < AlphaO Then
            th = -1
        End If
        ' HPointe is a world length and is scaled by CRed here, whereas the base corners are
        ' already in pixels.
        Trace(17).X = xP2 + dHor / 2 + th * dVert / dPt * HPointe * ParAff.CRed
        Trace(17).Y = yP2 + dVert / 2 - th * dHor / dPt * HPointe * ParAff.CRed
        '----------------------------------------------------------------------------
        ' Draw this Object
        '----------------------------------------------------------------------------
        If lRemplissage Then
            ' The fill goes down first and the black outline second, so the outline is not
            ' covered.
            MyGr.FillPolygon(MyBrush, Trace)
        End If
        If lContour Then
            MyGr.DrawPolygon(Pens.Black, Trace)
        End If
    End Sub

    '****************************************************************************
    'Add the vectorial representation of FORCE
    'MyGr: Graphics support
    'MyParAff: Part of graphics used for drawing
    'FFleche: Scale modifing the representated force value
    'xForce,yForce: coordinates of point with force 
    'dCarac:characteristic distance
    'hFleche:Height of the arrow
    'Alpha: Angle of Force (rd)
    'Couleur: color used for representation
    'lRemplissage: used to add fill color
    '****************************************************************************
    Public Sub AddFlecheForce(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal FlecheEchelle As Double, ByVal xForce As Double, ByVal yForce As Double, ByVal dCarac As Double, ByVal hFleche As Double, ByVal Alpha As Double, ByVal Couleur As Color, ByVal lRemplissage As Boolean, ByVal lSelected As Boolean, ByVal lPositif As Boolean, ByVal Unit As Enum_TypeOfVariable)

        '----------------------------------------------------------------------------
        Dim xBasG, xBasD, yBasG, yBasD As Single
        ' Draws a load arrow of world length hFleche at angle Alpha (radians) and, when selected,
        ' writes the load value; the drawn length is taken to be the value times FlecheEchelle, so
        ' the label divides that factor back out.
        Dim ColorFin As Color = Color.Cornsilk
        Dim DCBH, DSBH, xF, yF, alphaInv, ValFleche As Double

        ' ValFleche is computed before hFleche is clamped below, so the label shows the true load
        ' even when a small load is drawn longer. Example: hFleche 0.5 with FlecheEchelle 0.1
        ' gives a label of 5 in the chosen unit.
        ValFleche = hFleche / FlecheEchelle
        If Not lPositif Then
            ValFleche = -ValFleche
        End If
        ' Keeps the arrow at least twice dCarac long; AddFlecheGeneral receives a head length of
        ' dCarac, so a shorter arrow would be all head or folded back on itself.
        hFleche = Math.Max(hFleche, 2 * dCarac)
        alphaInv = 0
        xF = 0
        yF = 0
        ' For a negative load the arrow is turned half a turn and its tip is moved hFleche along
        ' the load direction, so the tail, not the tip, sits on the application point and the
        ' arrow points away from it. Example: with Alpha = 0 the tip goes to yForce + hFleche and
        ' the tail lands back on yForce.
        If Not lPositif Then
            alphaInv = Math.PI
            yF = hFleche * Math.Cos(Alpha)
            xF = hFleche * Math.Sin(Alpha)
        End If
        ' DCBH and DSBH are the cosine and sine of the final drawing angle. They place the
        ' gradient's two anchor points: one dCarac beside the tip and one at the tail, offset
        ' dCarac the other way, so the colour runs diagonally along the arrow.
        DCBH = Math.Cos(Alpha + alphaInv)
        DSBH = Math.Sin(Alpha + alphaInv)
        Dim MyBrushFleche As Drawing2D.LinearGradientBrush
        ' A selected arrow shades from red at the tip side to ColorActivedCell at the tail;
        ' otherwise it shades from Cornsilk at the tail to the caller's colour at the tip.
        If lSelected Then
            xBasD = xEcran(MyParAff, xForce + xF + dCarac * DCBH)
            yBasD = yEcran(MyParAff, yForce + yF + dCarac * DSBH)
            xBasG = xEcran(MyParAff, xForce + xF - dCarac * DCBH + hFleche * DSBH)
            yBasG = yEcran(MyParAff, yForce + yF + hFleche * DCBH + dCarac * DSBH)
            MyBrushFleche = New Drawing2D.LinearGradientBrush(New PointF(xBasD, yBasD), New PointF(xBasG, yBasG), Color.Red, ColorActivedCell)
        Else
            xBasG = xEcran(MyParAff, xForce + xF - dCarac * DCBH + hFleche * DSBH)
            yBasG = yEcran(MyParAff, yForce + yF + hFleche * DCBH + dCarac * DSBH)
            xBasD = xEcran(MyParAff, xForce + xF + dCarac * DCBH)
            yBasD = yEcran(MyParAff, yForce + yF + dCarac * DSBH)
            MyBrushFleche = New Drawing2D.LinearGradientBrush(New PointF(xBasG, yBasG), New PointF(xBasD, yBasD), ColorFin, Couleur)
        End If
        '-----------------------------------------------------------------------
        'Valeur de la Force
        '-----------------------------------------------------------------------
        If lSelected Then
            ' The value is written only for a selected arrow, as an absolute number. Its position
            ' depends on Alpha: at 0 it sits hFleche above or below the point, at π/2 (within
            ' 1e-5) to its right or left, and any other angle mirrors the π/2 placement.
            If Alpha = 0 Then
                If lPositif Then
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce, yForce + hFleche, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
                Else
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce, yForce - hFleche, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)
                End If
            ElseIf Math.Abs(Alpha - Math.PI / 2) < 0.00001 Then
                If lPositif Then
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce + hFleche, yForce, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                Else
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce - hFleche, yForce, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
                End If
            Else
                If lPositif Then
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce - hFleche, yForce, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
                Else
                    AddTexte(MyGr, Brushes.Black, GetStringInUnit(Math.Abs(ValFleche), Unit, False), MyFontCotation, xForce + hFleche, yForce, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
                End If
            End If
        End If
        ' The arrow gets a head length of dCarac, a shaft width of dCarac and a head width of
        ' 2·dCarac, all in world units; the outline is always drawn and the axis line is off.
        AddFlecheGeneral(MyGr, MyBrushFleche, xForce, yForce, hFleche, dCarac, dCarac, 2 * dCarac, Alpha + alphaInv, MyParAff, True, lRemplissage, False)
        ' The gradient brush is created on every call and released here once the polygon is drawn.
        MyBrushFleche.Dispose()
    End Sub

    '****************************************************************************
    'Add the vectorial representation of distributed force
    'MyGr: Graphics support
    'MyParAff: Part of graphics used for drawing
    'FFleche: Scale modifing the representated force value
    'xQ1,yQ1: coordinates of origin 
    'xQ2,yQ2: coordinates of end 
    'qQ1,qQ2: value of distributed load
    'dCarac:characteristic distance
    'Alpha: Angle of Force (rd)
    'Portee  characteristic length
    'Couleur: color used for representation
    '****************************************************************************
    Public Sub AddDistributedFleche(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal FlecheEchelle As Double, ByVal dCarac As Double, ByVal xQ1 As Double, ByVal yQ1 As Double, ByVal xQ2 As Double, ByVal yQ2 As Double, ByVal qQ1 As Double, ByVal qQ2 As Double, ByVal Alpha As Double, ByVal Portee As Double, ByVal Couleur As Color, ByVal lRemplissage As Boolean)
        '----------------------------------------------------------------------------
        Dim Q1, Q2, CoefY, CoefQ1, CoefQ2 As Double
        ' Draws a load that varies linearly from qQ1 at the first point to qQ2 at the second: a
        ' top line offset by the load values, evenly spaced thin arrows beneath it, and full force
        ' arrows with value labels at both ends.
        Dim PenLine As Pen

        ' lRemplissage acts as a selection flag here: it widens the pen to 2 pixels in orange-red
        ' and is passed on as AddFlecheForce's lSelected, while filling of the end arrows is
        ' always requested.
        If lRemplissage Then
            PenLine = New Pen(Color.OrangeRed, 2)
        Else
            PenLine = New Pen(Color.Black, 1)
        End If
        CoefY = 1
        ' The end arrows get magnitudes only; the sign travels separately as qQ >= 0, so
        ' AddFlecheForce can turn the arrow.
        Q1 = CoefY * Math.Abs(qQ1)
        Q2 = CoefY * Math.Abs(qQ2)
        CoefQ1 = 1
        CoefQ2 = 1

        ' Endpoints are reordered so that xQ1 is the leftmost; the magnitudes Q1 and Q2 are
        ' swapped along with them.
        If xQ2 < xQ1 Then
            Dim tmp = xQ2
            xQ2 = xQ1
            xQ1 = tmp
            tmp = yQ2
            yQ2 = yQ1
            yQ1 = tmp
            tmp = Q2
            Q2 = Q1
            Q1 = tmp
            tmp = qQ2
            qQ2 = qQ1
            qQ1 = tmp
        End If

        ' The top line adds the raw load values to y, so qQ1 and qQ2 are used directly as world
        ' heights.
        AddLigne(MyGr, PenLine, xQ1, yQ1 + qQ1, xQ2, yQ2 + qQ2, MyParAff)

        ' Inner arrows are skipped when the span is under one hundredth of Portee, where they
        ' would pile up on each other.
        If Math.Abs(xQ1 - xQ2) > Portee / 100 Then
            Dim NbFleche As Integer
            Dim cX, cY, qa, xa, ya, xb, yb As Double
            ' About ten arrows per Portee, never fewer than one, spaced at span/(NbFleche + 1) so
            ' that none lands on an end. Example: a span of 0.45·Portee gives CInt(4.5) = 4 under
            ' banker's rounding, so arrows fall at each fifth of the span.
            NbFleche = CInt(10 * Math.Abs(xQ1 - xQ2) / Portee)
            NbFleche = Math.Max(NbFleche, 1)
            xa = (xQ2 - xQ1) / (NbFleche + 1)
            ya = (yQ2 - yQ1) / (NbFleche + 1)

            For j As Integer = 1 To NbFleche
                cX = xQ1 + j * xa
                cY = yQ1 + j * ya
                ' qa interpolates linearly between the end values at fraction j/(NbFleche + 1) and
                ' keeps its sign, so an inner arrow can point either way.
                qa = qQ1 + (qQ2 - qQ1) * j / (NbFleche + 1)
                xb = cX
                yb = cY + qa
                ' lOrigine True with lExtremite False puts the head at (cX,cY), so each inner
                ' arrow points from the load line onto the member.
                AddFleche(MyGr, PenLine, cX, cY, xb, yb, MyParAff, True, False)
            Next
        End If
        ' Fleche Avant Gauche
        AddFlecheForce(MyGr, MyParAff, FlecheEchelle, xQ1, yQ1, dCarac, Q1, CoefQ1 * Alpha, Couleur, True, lRemplissage, qQ1 >= 0, Unit:=Enum_TypeOfVariable.LineForce)
        ' Fleche Avant Droite
        AddFlecheForce(MyGr, MyParAff, FlecheEchelle, xQ2, yQ2, dCarac, Q2, CoefQ2 * Alpha, Couleur, True, lRemplissage, qQ2 >= 0, Unit:=Enum_TypeOfVariable.LineForce)
        PenLine.Dispose()

    End Sub

    '****************************************************************************
    'Add the vectorial representation of the Moment
    'MyGr: Graphics support
    'MyParAff: Part of graphics used for drawing
    'xReacte,yReacte: coordinates of origin
    'dCarac: characteristic distance 
    'lGauche: True  for left side
    'lPositif: TRUE for positive moment
    'lRemplissage: TRUE for full filling
    '****************************************************************************
    Public Sub AddFlecheMoment(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal Portee As Double, ByVal yRef As Double, ByVal lGauche As Boolean, ByVal lPositif As Boolean, ByVal lRemplissage As Boolean, ByVal dCarac As Double, ByVal Moment As Double)
        '----------------------------------------------------------------------------
        Dim MyColor As Color = SystemColors.Control
        ' Draws a curved moment arrow beside the left end of a span (just left of x = 0) or its
        ' right end (just past Portee) at height yRef, with the value written next to it; the side
        ' and the sign choose the arc's end angles.
        Dim alphaD, alphaF As Double
        ' Both ends of each gradient get the same colour, so the brush paints a flat fill:
        ' ColorActivedCell when lRemplissage is set, the control colour otherwise.
        Dim colorF As Drawing2D.LinearGradientBrush
        Dim xF As Double
        Dim MyPointMax, MyPointMin As PointF
        '----------------------------------------------------------------------------
        If lGauche Then
            ' The arc centre sits 0.75·dCarac outside the span; the arc's outer radius, dCarac/2 +
            ' dCarac/4, is also 0.75·dCarac.
            xF = -dCarac * 0.75
            ' si le moment est positif
            If lPositif Then
                ' Positive on the left: the arc covers the left quarter between 3π/4 and 5π/4, and
                ' because AddFlecheCourbe puts the head at its first angle, alphaF, the head sits
                ' at 5π/4, below-left.
                alphaD = 3 * Math.PI / 4
                alphaF = 5 * Math.PI / 4
                If lRemplissage Then
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2))
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMax, MyPointMin, ColorActivedCell, ColorActivedCell)
                Else
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2))
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, MyColor, MyColor)
                End If
                ' The label is anchored off the alphaD end of the arc and right-aligned, so it
                ' extends away from the span.
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xF + 3 * dCarac / 4 * Math.Cos(alphaD), yRef + 3 * dCarac / 4 * Math.Sin(alphaD), 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
            Else
                ' si le moment est negatif
                alphaD = 5 * Math.PI / 4
                ' Negative on the left swaps the ends, so the head moves to 3π/4, above-left, and
                ' the label hangs below the arc with Top alignment.
                alphaF = 3 * Math.PI / 4
                If lRemplissage Then
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2))
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, ColorActivedCell, ColorActivedCell)
                Else
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2))
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, MyColor, MyColor)
                End If
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xF + 3 * dCarac / 4 * Math.Cos(alphaD), yRef + 3 * dCarac / 4 * Math.Sin(alphaD), 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Top)
            End If
        Else ' -- si c'est à droite
            ' The right side mirrors the left about the span end: the centre is 0.75·dCarac past
            ' Portee and the arcs cover the right quarter between -π/4 and π/4.
            xF = Portee + dCarac * 0.75
            If lPositif Then
                ' Positive on the right: the head is at alphaF = π/4, above-right, and the label
                ' hangs below-right off alphaD.
                alphaD = -Math.PI / 4
                alphaF = Math.PI / 4
                If lRemplissage Then
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, ColorActivedCell, ColorActivedCell)
                Else
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, MyColor, MyColor)
                End If
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xF + 3 * dCarac / 4 * Math.Cos(alphaD), yRef + 3 * dCarac / 4 * Math.Sin(alphaD), 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)
            Else
                ' Negative on the right: the head is at -π/4, below-right, and the label sits
                ' above-right.
                alphaD = Math.PI / 4
                alphaF = -Math.PI / 4
                If lRemplissage Then
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2))
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, ColorActivedCell, ColorActivedCell)
                Else
                    MyPointMax = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef + dCarac / 2))
                    MyPointMin = New PointF(xEcran(MyParAff, xF), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    colorF = New Drawing2D.LinearGradientBrush(MyPointMin, MyPointMax, MyColor, MyColor)
                End If
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xF + 3 * dCarac / 4 * Math.Cos(alphaD), yRef + 3 * dCarac / 4 * Math.Sin(alphaD), 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            End If
        End If
        ' Every size is a fraction of dCarac: inner radius dCarac/2, band dCarac/4, head length
        ' dCarac/3 and head width dCarac/2.
        AddFlecheCourbe(MyGr, colorF, xF, yRef, alphaF, alphaD, dCarac / 2, dCarac / 4, dCarac / 3, dCarac / 2, MyParAff, True, True)
        ' The brush was created in one of the branches above and is released here.
        colorF.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a fixed-end symbol: a thick wall line across the member with ten short hatch strokes.
    ''' Positions are in pixels and Angle is in degrees, measured clockwise on screen because
    ''' PointFromPoint adds the sine to a downward y.
    ''' </summary>
    Public Sub AddCantilever(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal xo As Double, ByVal yo As Double, ByVal hSection As Double, ByVal Angle As Double, ByVal ParAff As strucAffichage)
        Dim PointDep, PointArr As PointF
        Dim hSectionEcran As Single
        Dim xRefEcran, YRefEcran As Single

        xRefEcran = xEcran(ParAff, xo)
        YRefEcran = yEcran(ParAff, yo)

        ' Only the section height is scaled, so the symbol's size follows the member depth rather
        ' than a fixed pixel count.
        hSectionEcran = lEcran(ParAff, hSection)

        ' The wall runs perpendicular to Angle, 1.5·h on one side of the point and 0.5·h on the
        ' other, 2·h in all.
        PointDep = PointFromPoint(xRefEcran, YRefEcran, Angle - 90, 1.5 * hSectionEcran)
        PointArr = PointFromPoint(xRefEcran, YRefEcran, Angle + 90, 0.5 * hSectionEcran)
        ' The pen is changed in place: its width is 3 for the wall and is then set to 1, so a
        ' caller's pen always comes back 1 pixel wide, and a pen GDI+ forbids changing, such as
        ' those from Pens, cannot be passed.
        MyPen.Width = 3
        MyGr.DrawLine(MyPen, PointDep, PointArr)
        MyPen.Width = 1
        ' Ten steps of h/5 cover the 2·h wall; each stroke leaves the wall at 45° with length
        ' √2·h/5, so it reaches h/5 along the wall and h/5 across it.
        For i As Integer = 1 To 10
            PointArr = PointFromPoint(PointDep, Angle - 225, hSectionEcran / 5 * Math.Sqrt(2))
            MyGr.DrawLine(MyPen, PointDep, PointArr)
            PointDep = PointFromPoint(PointDep, Angle - 270, hSectionEcran / 5)
        Next

    End Sub
    '****************************************************************************
    'Add ARROW on the current graph with locals parameters
    'Parameters
    'xo,yo:coordinates of arrow origin/extrimity in the reference system
    'xe,ye:coordinates of arrow extrimity/origin in the reference system
    'MyGr: Graphics support
    'MyPen: Pen for arrow drawing
    'Module used
    'xEcran,yEcran
    '****************************************************************************
    Public Sub AddFleche(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal xo As Single, ByVal yo As Single, ByVal xe As Single, ByVal ye As Single, ByRef ParAff As strucAffichage, ByVal lOrigine As Boolean, ByVal lExtremite As Boolean)
        ' Draws a straight line between two world points with an optional open head at either end;
        ' the head is built in pixels, so it keeps the same size at every zoom.
        Dim Coef As Double
        Dim xOrig, yOrig, L, S, dAlpha As Single
        Dim xDrOr, yDrOr, xDrEx, yDrEx As Double
        Dim xInvOr, yInvOr, xInvEx, yInvEx, xu, yu As Single
        '----------------------------------------------------------------------------
        'Calculation of Coordinates in physical reference frame
        '----------------------------------------------------------------------------
        xOrig = xEcran(ParAff, xo)
        yOrig = yEcran(ParAff, yo)

        xu = xEcran(ParAff, xe)
        yu = yEcran(ParAff, ye)

        '----------------------------------------------------------------------------
        'Calculation of coordinates in local frame
        '----------------------------------------------------------------------------
        ' unit vector U
        MyGr.DrawLine(MyPen, xOrig, yOrig, xu, yu)

        ' unit vector V

        L = Math.Sqrt((xu - xOrig) ^ 2 + (yu - yOrig) ^ 2)
        ' S and the lines that follow build a unit direction square to the shaft: from the vector
        ' towards a fixed screen point they remove its component along the shaft, then normalise.
        ' xInvOr, yInvOr is the unit shaft direction and xInvEx, yInvEx the unit normal.
        S = (xu - xOrig) * (1.967F - xOrig) + (yu - yOrig) * (1.17F - yOrig)
        ' A zero-length shaft has no direction, so the head is skipped.
        If L = 0 Then Exit Sub

        xInvOr = (xu - xOrig) / L
        yInvOr = (yu - yOrig) / L
        xInvEx = 1.967 - xOrig - S / L ^ 2 * (xu - xOrig)
        yInvEx = 1.17 - yOrig - S / L ^ 2 * (yu - yOrig)
        ' on norme InvEx (V2 dans la note)
        L = Math.Sqrt(xInvEx ^ 2 + yInvEx ^ 2)
        xInvEx = xInvEx / L
        yInvEx = yInvEx / L

        '----------------------------------------------------------------------------
        ' valeur par default
        '----------------------------------------------------------------------------
        dAlpha = 0.45
        ' The barbs are 6 pixels long and open at atan(0.45), about 24° either side of the shaft;
        ' Coef = 1/√(1 + 0.45²) ≈ 0.912 makes the barb vector 6·Coef·(-u + 0.45·v) exactly 6
        ' pixels long.
        L = 6
        Coef = (1 / (1 + dAlpha ^ 2)) ^ 0.5
        xDrOr = L * Coef * (-xInvOr + dAlpha * xInvEx)
        yDrOr = L * Coef * (-yInvOr + dAlpha * yInvEx)
        Dim PtArrow As Single = 1
        ' At the end point each barb vector is added, pointing back along the shaft; at the origin
        ' it is subtracted, so the barbs there point forward and the origin itself becomes the
        ' head's tip.
        If lExtremite Then
            MyGr.DrawLine(MyPen, xu, yu, xu + PtArrow * CSng(xDrOr), yu + PtArrow * CSng(yDrOr))
        End If
        If lOrigine Then
            MyGr.DrawLine(MyPen, xOrig, yOrig, xOrig - PtArrow * CSng(xDrOr), yOrig - PtArrow * CSng(yDrOr))
        End If
        ' The second barb mirrors the first across the shaft by flipping the sign of the normal
        ' component.
        xDrEx = -L * Coef * (xInvOr + dAlpha * xInvEx)
        yDrEx = -L * Coef * (yInvOr + dAlpha * yInvEx)
        If lExtremite Then
            MyGr.DrawLine(MyPen, xu, yu, xu + PtArrow * CSng(xDrEx), yu + PtArrow * CSng(yDrEx))
        End If
        If lOrigine Then
            MyGr.DrawLine(MyPen, xOrig, yOrig, xOrig - PtArrow * CSng(xDrEx), yOrig - PtArrow * CSng(yDrEx))
            ' Only the origin head gets a third stroke, along the bisector of its two barbs; that
            ' bisector is the shaft direction, so the stroke runs about 5.5 pixels along the shaft
            ' and overlaps it.
            MyGr.DrawLine(MyPen, xOrig, yOrig, xOrig - PtArrow * CSng(xDrEx) / 2 - PtArrow * CSng(xDrOr) / 2, yOrig - PtArrow * CSng(yDrOr) / 2 - PtArrow * CSng(yDrEx) / 2)
        End If
    End Sub
    '****************************************************************************
    'Add COTATION in the current graph
    'Parameters
    'Chaine: Text for cotation
    'MyGr: Graphics support
    'MyPen: Pen used for drawing
    'MyPenBrush: Brush used for drawing
    'xori,yori: coordinate of origin of cotation
    'xexct,yext: coordinates of extrimity of cotation
    'vCote: Distance between origin and line of cotation
    'lEntoure: true for enclosing text
    'DirectionCotation: direction of cotation (H/V)
    'Module used
    'xEcran,yEcran
    'lEcran
    'AddFleche
    'AddLigne
    'AddTexte 
    '****************************************************************************
    Public Sub AddCotation(ByVal Chaine As String, ByRef MyGr As Graphics, ByRef ParAff As strucAffichage, ByVal MyPen As Pen, ByVal MyPenBrush As SolidBrush, ByVal xOri As Double, ByVal xExt As Double, ByVal yOri As Double, ByVal yExt As Double, ByVal vCote As Double, ByVal lEntoure As Boolean, ByVal DirectionCotation As enu_DirectionCotation)
        ' Draws a dimension: two extension lines from the measured points to a dimension line set
        ' off by vCote, a double-headed arrow along that line, and the text. The side of the
        ' offset depends on DirectionCotation and on the sign of vCote.
        Dim Angle As Double
        Dim LargText As Double
        '----------------------------------------------------------------------------
        LargText = MyGr.MeasureString(Chaine, MyFontCotation).Width / ParAff.CRed
        Dim xOri2, xExt2, yOri2, yExt2, xTextOri, yTextOri As Double, [Long] As Double
        '----------------------------------------------------------------------------
        If DirectionCotation = enu_DirectionCotation.Horizontal Then
            Angle = 0
            xOri2 = xOri
            xExt2 = xExt
            ' Horizontal: the dimension line sits vCote above the higher point when vCote is
            ' positive, or vCote below the lower point otherwise, so it does not cross the
            ' measured feature.
            If vCote > 0 Then
                yOri2 = Math.Max(yOri, yExt) + vCote
                yExt2 = Math.Max(yOri, yExt) + vCote
            Else
                yOri2 = Math.Min(yOri, yExt) + vCote
                yExt2 = Math.Min(yOri, yExt) + vCote
            End If
            ' xTextOri is one text width past the end; it only matters for the leader line drawn
            ' when the text does not fit.
            xTextOri = xExt2 + LargText
            yTextOri = yExt2
            [Long] = Math.Abs(xExt - xOri)
        ElseIf DirectionCotation = enu_DirectionCotation.Vertical Then
            ' Vertical: an angle of -90 turns the text to read upward, and both ends of the line
            ' sit at xOri - vCote, so a positive vCote puts it on the left and xExt plays no part.
            Angle = -90
            xOri2 = xOri - vCote
            xExt2 = xOri - vCote
            yOri2 = yOri
            yExt2 = yExt
            xTextOri = xExt2
            yTextOri = yExt2 + LargText
            [Long] = Math.Abs(yExt - yOri)

        Else
            ' A vertical pair in the free direction gets the same -90 text angle as the Vertical
            ' case.
            If xExt = xOri Then
                Angle = -90
            Else
                Angle = -Math.Atan((yExt - yOri) / (xExt - xOri)) / Math.PI * 180
            End If
            ' A level pair is set off straight up by vCote, which also avoids the division by yExt
            ' - yOri below.
            If yExt = yOri Then
                xOri2 = xOri
                xExt2 = xExt
                yOri2 = yOri + vCote
                yExt2 = yExt + vCote
                xTextOri = xExt2 + LargText
                yTextOri = yExt2
                [Long] = Math.Abs(xExt - xOri)
            Else

                ' Otherwise both ends move by vCote perpendicular to the measured line: the x
                ' shift is vCote·|dy|/length and y follows the normal's slope. Example: dx = 3, dy
                ' = 4 and vCote = 1 shift each end by (0.8, -0.6), a vector of length 1 that is
                ' square to (3, 4).
                xOri2 = xOri + vCote / Math.Sqrt(((xExt - xOri) ^ 2 / (yExt - yOri) ^ 2) + 1)
                yOri2 = (xExt - xOri) / (yExt - yOri) * (xOri - xOri2) + yOri
                xExt2 = xExt + vCote / Math.Sqrt(((xExt - xOri) ^ 2 / (yExt - yOri) ^ 2) + 1)
                yExt2 = (xExt - xOri) / (yExt - yOri) * (xExt - xExt2) + yExt
                xTextOri = xExt2 + LargText
                yTextOri = yExt2 + (xExt - xOri) / (yExt - yOri) * (xExt - xExt2 + LargText)
                [Long] = Math.Sqrt((xExt - xOri) ^ 2 + (yExt - yOri) ^ 2)
            End If
        End If
        ' Extension lines first, then the dimension line, with heads at both ends drawn by
        ' AddFleche.
        AddLigne(MyGr, MyPen, xOri, yOri, xOri2, yOri2, ParAff)
        AddLigne(MyGr, MyPen, xExt, yExt, xExt2, yExt2, ParAff)
        AddFleche(MyGr, MyPen, xOri2, yOri2, xExt2, yExt2, ParAff, True, True)
        ' When the text is wider than the measured length, a leader continues past the end and the
        ' text starts there, left-aligned; otherwise the text is centred on the midpoint. In both
        ' cases Bottom alignment keeps it above the line.
        If LargText > [Long] Then
            AddLigne(MyGr, MyPen, xExt2, yExt2, xTextOri, yTextOri, ParAff)
            AddTexte(MyGr, MyPenBrush, Chaine, MyFontCotation, xExt2, yExt2, Angle, ParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom, lEntoure, MyPen)
        Else
            AddTexte(MyGr, MyPenBrush, Chaine, MyFontCotation, (xOri2 + xExt2) / 2, (yOri2 + yExt2) / 2, Angle, ParAff, HorizontalAlignment.Center, VerticalAlignement.Bottom, lEntoure, MyPen)
        End If

    End Sub

    ''' <summary>
    ''' Formats the measured length itself, as the span along x, along y or the straight distance
    ''' according to DirectionCotation, and draws nothing when that length is 1e-5 or less, so a
    ''' zero dimension leaves no empty arrows.
    ''' </summary>
    Public Sub AddCotation(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal MyPenBrush As SolidBrush, ByRef ParAff As strucAffichage, ByVal xOri As Double, ByVal xExt As Double, ByVal yOri As Double, ByVal yExt As Double, ByVal vCote As Double, ByVal lEntoure As Boolean, ByVal DirectionCotation As enu_DirectionCotation)

        Dim strCote As String = ""
        If DirectionCotation = enu_DirectionCotation.Horizontal Then
            If Math.Abs(xExt - xOri) > 0.00001 Then
                strCote = GetStringInUnit(Math.Abs(xExt - xOri), Enum_TypeOfVariable.Length, False)
            End If
        ElseIf DirectionCotation = enu_DirectionCotation.Vertical Then
            If Math.Abs(yExt - yOri) > 0.00001 Then
                strCote = GetStringInUnit(Math.Abs(yExt - yOri), Enum_TypeOfVariable.Length, False)
            End If
        Else
            If Math.Sqrt((xExt - xOri) ^ 2 + (yExt - yOri) ^ 2) > 0.00001 Then
                strCote = GetStringInUnit(Math.Sqrt((xExt - xOri) ^ 2 + (yExt - yOri) ^ 2), Enum_TypeOfVariable.Length, False)
            End If
        End If

        If strCote <> "" Then
            AddCotation(strCote, MyGr, ParAff, MyPen, MyPenBrush, xOri, xExt, yOri, yExt, vCote, lEntoure, DirectionCotation)
        End If



    End Sub

    '****************************************************************************
    'Add TEXT in the current Graph 
    'Parameters
    'MyGr: Graphics support
    'MyFont: Font used for drawing text
    'MyPenBrush: Brush used for drawing
    'Chaine: Text for cotation
    'xo,yo:coordinates of point origin in the reference system the first character
    'Angle: angle correction
    'HAlign:Horizontal alignement of the text
    '       left, right,center
    'VAlign: vertical alignement of text
    '       bottom, middle, top
    'lEntoure: TRUE for enclosing text
    'MyPen: Pen used for drawing
    'MyPenBrush: Brush used for drawing
    'Module used
    'xEcran, yEcran
    '****************************************************************************    
    Public Sub AddTexte(ByRef MyGr As Graphics, ByVal MyPenBrush As Brush, ByVal Chaine As String, ByVal MyFont As Font, ByVal xo As Double, ByVal yo As Double, _
                  ByVal Angle As Double, ByVal ParAff As strucAffichage, ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement)
        ' Short form: no surrounding box, with Pens.Black filling the unused box-pen argument.
        AddTexte(MyGr, MyPenBrush, Chaine, MyFont, xo, yo, Angle, ParAff, HAlign, VAlign, False, Pens.Black)
    End Sub

    ''' <summary>
    ''' Places text by an anchor point and alignment, rotated by Angle degrees about the anchor; L
    ''' and H are the pixel distances from the text's top-left corner back to the anchor.
    ''' </summary>
    Public Sub AddTexte(ByRef MyGr As Graphics, ByVal MyPenBrush As Brush, ByVal Chaine As String, ByVal MyFont As Font, ByVal xo As Double, ByVal yo As Double, _
               ByVal Angle As Double, ByVal ParAff As strucAffichage, ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement, ByVal lEntoure As Boolean, ByVal MyPen As Pen)
        Dim MySize As SizeF
        Dim L, H As Single
        Dim xo1, yo1 As Single
        '----------------------------------------------------------------------------
        xo1 = xEcran(ParAff, xo)
        yo1 = yEcran(ParAff, yo)
        MySize = MyGr.MeasureString(Chaine, MyFont)
        ' Example: a 40 × 12 pixel string with Center and Bottom gives L = 20 and H = 12, so it is
        ' drawn at (-20, -12) and the anchor falls at the middle of its lower edge.
        Select Case HAlign
            Case HorizontalAlignment.Center
                L = MySize.Width / 2
            Case HorizontalAlignment.Left
                L = 0
            Case HorizontalAlignment.Right
                L = MySize.Width
        End Select
        Select Case VAlign
            Case VerticalAlignement.Bottom
                H = MySize.Height
            Case VerticalAlignement.Middle
                H = MySize.Height / 2
            Case VerticalAlignement.Top
                H = 0
        End Select
        ' The translation and rotation are undone in reverse order after drawing, which returns
        ' the Graphics transform to its earlier state for later drawing; any step added in between
        ' must keep the pair balanced.
        MyGr.TranslateTransform(xo1, yo1)
        MyGr.RotateTransform(Angle)
        If lEntoure Then
            ' The box adds 2 pixels on each side of the text width and turns with the text.
            MyGr.DrawRectangle(MyPen, -L - 2, -H, MySize.Width + 4, MySize.Height)
        End If
        MyGr.DrawString(Chaine, MyFont, MyPenBrush, -L, -H)
        MyGr.RotateTransform(-Angle)
        MyGr.TranslateTransform(-xo1, -yo1)
    End Sub
    '****************************************************************************
    'Add TEXT in the current Graph 
    'Parameters
    'MyGr: Graphics support
    'MyFont: Font used for drawing text
    'MyPenBrush: Brush used for drawing
    'Chaine: Text for cotation
    'xo,yo:coordinates of point origin in the reference system the first character
    'HAlign:Horizontal alignement of the text
    '       left, right,center
    'VAlign: vertical alignement of text
    '       bottom, middle, top
    'MyBrushFond: Brush used for background
    'MyPen: Pen used for drawing
    'Module used
    'xEcran, yEcran
    '****************************************************************************    
    Public Sub AddTexteFond(ByRef MyGr As Graphics, ByVal MyPenBrush As Brush, ByVal Chaine As String, ByVal MyFont As Font, ByVal xo As Single, ByVal yo As Single, _
                 ByVal ParAff As strucAffichage, ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement, ByVal MyBrushFond As Brush, ByVal MyPen As Pen)
        ' Uses the same anchoring as AddTexte but no rotation: the text is drawn over a filled,
        ' outlined box in plain screen coordinates, so the box hides what lies beneath.
        Dim MySize As SizeF
        Dim L, H As Single
        Dim xo1, yo1 As Single
        '----------------------------------------------------------------------------
        xo1 = xEcran(ParAff, xo)
        yo1 = yEcran(ParAff, yo)
        MySize = MyGr.MeasureString(Chaine, MyFont)
        Select Case HAlign
            Case HorizontalAlignment.Center
                L = MySize.Width / 2
            Case HorizontalAlignment.Left
                L = 0
            Case HorizontalAlignment.Right
                L = MySize.Width
        End Select
        Select Case VAlign
            Case VerticalAlignement.Bottom
                H = MySize.Height
            Case VerticalAlignement.Middle
                H = MySize.Height / 2
            Case VerticalAlignement.Top
                H = 0
        End Select
        ' Background first, then the outline, then the string, so neither the fill nor the border
        ' covers the text.
        MyGr.FillRectangle(MyBrushFond, xo1 - L - 2, yo1 - H, MySize.Width + 4, MySize.Height)
        MyGr.DrawRectangle(MyPen, xo1 - L - 2, yo1 - H, MySize.Width + 4, MySize.Height)
        MyGr.DrawString(Chaine, MyFont, MyPenBrush, xo1 - L, yo1 - H)


    End Sub

    '****************************************************************************
    'Width in pixels of the label "1000" in Arial 8 on a form: margin left around the drawings
    'Parameters
    'MyForm: form whose graphics measure the label (its window handle is created)
    'Note.: common procedure; the graphics and the font are released at once
    '****************************************************************************
    Public Function MeasureDecalLabel(ByVal MyForm As Control) As Double
        Using MyGr As Graphics = MyForm.CreateGraphics(), MyFont As New Font("Arial", 8)
            Return MyGr.MeasureString("1000", MyFont).Width
        End Using
    End Function

    '****************************************************************************
    'Transfomation of an horizontal reference frame position from the real world to the Screen
    'Parameters
    'ParAff: Part of graphic used for drawing
    'xReel: Horizontal position in the real world
    'Note.: common procedure
    '****************************************************************************
    Public Function xEcran(ByVal ParAff As strucAffichage, ByVal xReel As Double) As Single
        ' World-to-pixel along x: XpMin lands on uOri and each world unit spans CRed pixels.
        ' Example: XpMin = -1, CRed = 100 and uOri = 20 put x = 0.5 at pixel 170.
        xEcran = ParAff.uOri + ParAff.CRed * (xReel - ParAff.XpMin)
    End Function
    '****************************************************************************
    'Transfomation of an vertical reference frame position from the real world to the Screen
    'Parameters
    'ParAff: Part of graphic used for drawing
    'yReel: Vertical position in the real world
    'Note.: common procedure
    '****************************************************************************
    Public Function yEcran(ByVal ParAff As strucAffichage, ByVal yReel As Double) As Single
        ' Along y the sign is inverted because screen y grows downward: YpMin lands on vOri and a
        ' higher world y gives a smaller pixel y. Example: YpMin = 0, CRed = 100 and vOri = 300
        ' put y = 2 at pixel 100.
        yEcran = ParAff.vOri - ParAff.CRed * (yReel - ParAff.YpMin)
    End Function
    '****************************************************************************
    'Transfomation of an horizontal reference frame position from the SCREEN to the real world
    'Parameters
    'ParAff: Part of graphic used for drawing
    'xSouris: Horizontal position in the SCREEN
    'Note.:   common procedure
    '****************************************************************************
    Public Function xLocal(ByVal ParAff As strucAffichage, ByVal xSouris As Single) As Single
        ' Inverse of xEcran, turning a mouse x back into world units; CRed must not be zero.
        ' Example: with the values above, pixel 170 gives back 0.5.
        xLocal = ParAff.XpMin + (xSouris - ParAff.uOri) / ParAff.CRed
    End Function
    '****************************************************************************
    'Transfomation of a vertical reference frame position from the SCREEN to the real world
    'Parameters
    'ParAff: Part of graphic used for drawing
    'yEcran: Vertical position in the SCREEN
    'Note.:   common procedure
    '****************************************************************************
    Public Function yLocal(ByVal ParAff As strucAffichage, ByVal yEcran As Single) As Single
        ' Inverse of yEcran with the same sign flip; inside this body the parameter named yEcran
        ' hides the function of that name.
        yLocal = ParAff.YpMin - (yEcran - ParAff.vOri) / ParAff.CRed
    End Function
    '****************************************************************************
    'Transfomation of an length from the real world to the Screen
    'Parameters
    'ParAff: Part of graphic used for drawing
    'lreel: length in the real world
    'Note.:common procedure
    '****************************************************************************
    Public Function lEcran(ByVal ParAff As strucAffichage, ByVal lReel As Double) As Single
        ' Scale only, with no origin shift, for sizes; the sign is kept, so a negative world
        ' length stays negative.
        lEcran = ParAff.CRed * lReel
    End Function
    '****************************************************************************
    'New point define relativly from an other point by a direction following an angle and at distance
    'parameters
    'MyPoint: Original point 
    'Angle:direction in degrees of new point
    'Lenght: Distance between the original and the new point
    '****************************************************************************
    Public Function PointFromPoint(ByVal OriginPoint As PointF, ByVal Angle As Double, ByVal Length As Double) As PointF
        ' Angle is in degrees; because pixel y grows downward, 90 points straight down on screen
        ' and angles turn clockwise as seen.
        With OriginPoint
            Dim pt As New PointF
            pt.X = .X + Length * Math.Cos(Angle * Math.PI / 180)
            pt.Y = .Y + Length * Math.Sin(Angle * Math.PI / 180)
            Return pt
        End With
    End Function

    ''' <summary>
    ''' The same as the PointF form, with the origin given as two Singles.
    ''' </summary>
    Public Function PointFromPoint(ByVal xo As Single, ByVal yo As Single, ByVal Angle As Double, ByVal Length As Double) As PointF
        Dim pt As New PointF(xo, yo)
        Return PointFromPoint(pt, Angle, Length)
    End Function

    '****************************************************************************
    'Calculation of the modifiers used for drawing
    'Parameters
    'xOri,yOri: coordinate of origin in the reference_system
    'xLarg,yHaut: coordinate of width and height used for drawing
    'sWI,sHI: physic dimension of the drawing support (in Pixel)
    'Note:   common procedure
    '****************************************************************************
    Public Function GetParametresAffichage(ByVal xOri As Double, ByVal yOri As Double, ByVal xLarg As Double, ByVal yHaut As Double, ByVal sWI As Double, ByVal sHI As Double) As strucAffichage
        ' Fits the world box that starts at (xOri, yOri) and is xLarg wide and yHaut high into an
        ' sWI × sHI pixel area: both axes share one scale, the smaller of the two fit ratios times
        ' RAPPORTCADRE, and the box is then centred.
        Dim res As strucAffichage
        Dim RCX, RCY As Double
        '--------------------------------------------------------------------------
        res.XpMin = xOri
        res.YpMin = yOri
        ' A zero extent falls back to a ratio of 1, which avoids a division by zero; the other
        ' axis's ratio still competes in Math.Min.
        If xLarg = 0 Then
            RCX = 1
        Else
            RCX = sWI / xLarg
        End If
        If yHaut = 0 Then
            RCY = 1
        Else
            RCY = sHI / yHaut
        End If
        ' Example: a 10 × 5 box in a 400 × 300 area gives ratios of 40 and 60, so CRed is
        ' RAPPORTCADRE × 40 and the width governs.
        res.CRed = ConstantesDessin3D.RAPPORTCADRE * Math.Min(RCX, RCY)
        ' uOri leaves equal pixel margins left and right; vOri is the pixel row of YpMin, placed
        ' half the spare height above the area's bottom edge, which centres the box vertically
        ' because yEcran subtracts going up.
        res.uOri = (sWI - res.CRed * xLarg) / 2
        res.vOri = (sHI + res.CRed * yHaut) / 2
        Return res
    End Function
    '****************************************************************************
    'Calculation of the modifiers used for drawing
    'Parameters
    'xPtGauche,yPtHaut: coordinate of origin in the reference system  on the WINDOWS
    'xLarg,yHaut: coordinate of width and height used for drawing
    'sWI,sHI: physic dimension of the drawing support (in Pixel)
    'xLeft,yTop: ostrure equivalenteacClibration in the graph origin at the center of the rectangle
    'Note.:    common procedure
    '****************************************************************************
    Public Function GetParametresAffichage(ByVal xPtGauche As Single, ByVal yPtHaut As Single, ByVal xLarg As Single, ByVal yHaut As Single, ByVal sWI As Single, ByVal sHI As Single, ByVal xLeft As Single, ByVal yTop As Single) As Object
        ' The same fit in Single arithmetic, with the pixel area's top-left corner (xLeft, yTop)
        ' added to the origin so the drawing can sit inside a larger surface.
        Dim res As strucAffichage
        Dim RCX, RCY As Single
        '--------------------------------------------------------------------------
        res.XpMin = xPtGauche
        res.YpMin = yPtHaut
        If xLarg = 0 Then
            RCX = 1
        Else
            RCX = sWI / xLarg
        End If
        If yHaut = 0 Then
            RCY = 1
        Else
            RCY = sHI / yHaut
        End If
        ' Picks the smaller ratio as Math.Min would; when the two are equal RCY is used, which
        ' gives the same value.
        If RCX < RCY Then
            res.CRed = ConstantesDessin3D.RAPPORTCADRE * RCX
        Else
            res.CRed = ConstantesDessin3D.RAPPORTCADRE * RCY
        End If
        res.uOri = xLeft + (sWI - res.CRed * xLarg) / 2
        res.vOri = yTop + (sHI + res.CRed * yHaut) / 2
        ' The structure is returned boxed as Object, so callers must convert it back to
        ' strucAffichage.
        Return res
    End Function
    '****************************************************************************
    'Filling of  ZONE  defined by any polygone in the scale condition
    'Parameters
    'MyGr: Graphics support 
    'MySolidBrush: Used brush for filling
    'xPts(),yPts(): Array defining zone coordinates
    'nbPts: number of points different in array (polygon limits)
    'parAff: Part of graphic used for drawing 
    'lContour: TRUE for filling the contour
    '****************************************************************************
    Public Sub RemplirZone(ByVal MyGr As Graphics, ByVal MyBrush As Brush, ByVal xPts() As Single, ByVal yPts() As Single, ByVal nbPts As Integer, ByVal parAff As strucAffichage, ByVal lContour As Boolean)
        ' Only the first nbPts entries of xPts and yPts are used, so the arrays may be longer but
        ' must hold at least nbPts values; the polygon closes itself from the last point back to
        ' the first.
        Dim dPts(nbPts - 1) As PointF
        '-------------------------------------------------------------------------
        For i As Integer = 0 To nbPts - 1
            dPts(i).X = xEcran(parAff, xPts(i))
            dPts(i).Y = yEcran(parAff, yPts(i))
        Next
        ' The fill goes down first and the optional black outline second, so the outline stays on
        ' top.
        MyGr.FillPolygon(MyBrush, dPts)
        If lContour Then
            MyGr.DrawPolygon(Pens.Black, dPts)
        End If

    End Sub

    '****************************************************************************
    'Add in the current Graph of the  CONTOUR of the ZONE defined by any polygone in the scale condition
    'Parameters
    'MyGr: Graphics support
    'MyPen: Pen used for drawing contour
    'xPts(),yPts(): Array defining zone coordinates
    'nbPts: number of points different in array (polygon limits)
    'parAff: Part of graphic used for drawing
    '****************************************************************************
    Public Sub ContourZone(ByVal MyGr As Graphics, ByVal MyPen As Pen, ByVal xPts() As Single, ByVal yPts() As Single, ByVal nbPts As Integer, ByVal parAff As strucAffichage)
        ' Outline-only twin of RemplirZone, with the same rules for the points, drawn with the
        ' caller's pen.
        Dim GPts(nbPts - 1) As PointF
        '-------------------------------------------------------------------------
        For i As Integer = 0 To nbPts - 1
            GPts(i).X = xEcran(parAff, xPts(i))
            GPts(i).Y = yEcran(parAff, yPts(i))
        Next
        MyGr.DrawPolygon(MyPen, GPts)
    End Sub

    ''' <summary>
    ''' Fits a section of width Bf and height Ht into a frame symmetric about the world origin, with
    ''' room for labels, then leaves the drawing itself to the section's DrawSection.
    ''' </summary>
    Public Sub DrawSectionProfile(ByVal MySection As cls_Section, ByVal MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single, _
                                   ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean)

        Dim MyParAff As strucAffichage
        Dim unitY As Double
        Dim Taille As SizeF
        '-------------------------------------------------------------------------
        MyParAff = GetParametresAffichage(0.0#, 0.0#, MySection.Bf, MySection.Ht, sWI, sHI)
        ' The first frame only supplies a scale for measuring text. Margins are counted in text
        ' heights (unitY), but a text height in world units depends on the scale, which in turn
        ' depends on the margins; eleven passes let the two settle. Each pass measures "A" under
        ' the previous frame and refits with 4 unitY left and right and 2 above and below.
        For j As Integer = 0 To 10
            With MyGr
                Taille = .MeasureString("A", MyFontCotation)
                unitY = Taille.Height / MyParAff.CRed
            End With
            MyParAff = GetParametresAffichage(-MySection.Bf / 2 - 4 * unitY, _
                                                      -MySection.Ht / 2 - 2 * unitY, MySection.Bf + 8 * unitY, MySection.Ht + 4 * unitY, sWI, sHI)

        Next
        MySection.DrawSection(MyGr, sHI, sWI, MyParAff, lShowSymbol, lShowCotation)
    End Sub

    ''' <summary>
    ''' Uses the same fitting as DrawSectionProfile for composite sections: encased types use a b ×
    ''' h box with margins of 4 text heights all round, and circular types use a Dext square with 3.
    ''' </summary>
    Public Sub DrawCompositeSection(ByVal MyCompositeSection As cls_CompositeSection, ByRef MyGr As Graphics, _
                              ByVal sWI As Single, ByVal sHI As Single, ByVal indSelectedLayer As Integer, ByVal indSelectedBar As Integer, ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean, Optional ByVal XLeft As Single = 0, Optional ByVal YTop As Single = 0)

        Dim MyParAff As strucAffichage
        Dim unitY As Double
        Dim Taille As SizeF
        '-------------------------------------------------------------------------
        Select Case MyCompositeSection.ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                MyParAff = GetParametresAffichage(0.0#, 0.0#, MyCompositeSection.b, MyCompositeSection.h, sWI, sHI)
            Case Enum_ElementTypes.Circular_I, Enum_ElementTypes.CHS_I
                MyParAff = GetParametresAffichage(0.0#, 0.0#, MyCompositeSection.Dext, MyCompositeSection.Dext, sWI, sHI)
        End Select
        For j As Integer = 0 To 10
            With MyGr
                Taille = .MeasureString("A", MyFontCotation)
                unitY = Taille.Height / MyParAff.CRed
            End With
            Select Case MyCompositeSection.ElementType
                Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased
                    MyParAff = GetParametresAffichage(-MyCompositeSection.b / 2 - 4 * unitY, _
                                                      -MyCompositeSection.h / 2 - 4 * unitY, MyCompositeSection.b + 8 * unitY, MyCompositeSection.h + 8 * unitY, sWI, sHI)
                Case Enum_ElementTypes.Circular_I, Enum_ElementTypes.CHS_I
                    MyParAff = GetParametresAffichage(-MyCompositeSection.Dext / 2 - 3 * unitY, _
                                                      -MyCompositeSection.Dext / 2 - 3 * unitY, MyCompositeSection.Dext + 6 * unitY, MyCompositeSection.Dext + 6 * unitY, sWI, sHI)
            End Select

        Next

        ' XLeft and YTop are added after the loop, so the shift moves the finished drawing without
        ' entering the scale fit.
        MyParAff.uOri += XLeft
        MyParAff.vOri += YTop

        MyCompositeSection.DrawSection(MyGr, sHI, sWI, MyParAff, indSelectedLayer, indSelectedBar, lShowSymbol, lShowCotation)
    End Sub
    ''' <summary>
    ''' Lays out a square frame for a material curve. FindMaxMinCP runs first so that maxT_CP and
    ''' maxCP are current; the larger of the two sets the side so both axes share one scale, and a
    ''' margin of 2 text heights is found by the same eleven-pass refit.
    ''' </summary>
    Public Sub DrawCP(ByVal MyMaterial As cls_GenericMaterial, ByRef MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)
        '-------------------------------------------------------------------------
        Call MyMaterial.FindMaxMinCP()
        Dim MyPAff As strucAffichage
        Dim unitY As Double
        Dim Taille As SizeF


        ' Example: maxT_CP 1200 and maxCP 600 give a 1200-unit square, so the second axis uses
        ' only half the height.
        Dim maxDim As Double = Math.Max(MyMaterial.maxT_CP, MyMaterial.maxCP)

        MyPAff = GetParametresAffichage(0.0#, 0.0#, maxDim, maxDim, sWI, sHI)
        For j As Integer = 0 To 10
            With MyGr
                Taille = .MeasureString("A", MyFontCotation)
                unitY = Taille.Height / MyPAff.CRed
            End With
            MyPAff = GetParametresAffichage(-2 * unitY, -2 * unitY, maxDim + 4 * unitY, maxDim + 4 * unitY, sWI, sHI)

        Next
        MyMaterial.DrawCP(MyGr, MyPAff, indSelected)

    End Sub

    ''' <summary>
    ''' Same layout as DrawCP, for the Lambda data.
    ''' </summary>
    Public Sub DrawLambda(ByVal MyMaterial As cls_GenericMaterial, ByRef MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)

        '-------------------------------------------------------------------------
        MyMaterial.FindMaxMinLambda()
        Dim MyPAff As strucAffichage
        Dim unitY As Double
        Dim Taille As SizeF

        ' maxLambda is multiplied by AMPLILAMBDA before the comparison, so the side of the frame
        ' is taken from the amplified value.
        Dim maxDim As Double = Math.Max(MyMaterial.maxT_Lambda, MyMaterial.maxLambda * FireConstants.AMPLILAMBDA)

        MyPAff = GetParametresAffichage(0.0#, 0.0#, maxDim, maxDim, sWI, sHI)
        For j As Integer = 0 To 10
            With MyGr
                Taille = .MeasureString("A", MyFontCotation)
                unitY = Taille.Height / MyPAff.CRed
            End With
            MyPAff = GetParametresAffichage(-2 * unitY, -2 * unitY, maxDim + 4 * unitY, maxDim + 4 * unitY, sWI, sHI)

        Next
        MyMaterial.DrawLambda(MyGr, MyPAff, indSelected)
    End Sub

    ''' <summary>
    ''' Same layout as DrawCP for the Rho data, with no amplification.
    ''' </summary>
    Public Sub DrawRho(ByVal MyMaterial As cls_GenericMaterial, ByRef MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)

        '-------------------------------------------------------------------------
        MyMaterial.FindMaxMinRho()
        Dim MyPAff As strucAffichage
        Dim unitY As Double
        Dim Taille As SizeF

        Dim maxDim As Double = Math.Max(MyMaterial.maxT_Rho, MyMaterial.maxRho)

        MyPAff = GetParametresAffichage(0.0#, 0.0#, maxDim, maxDim, sWI, sHI)
        For j As Integer = 0 To 10
            With MyGr
                Taille = .MeasureString("A", MyFontCotation)
                unitY = Taille.Height / MyPAff.CRed
            End With
            MyPAff = GetParametresAffichage(-2 * unitY, -2 * unitY, maxDim + 4 * unitY, maxDim + 4 * unitY, sWI, sHI)

        Next
        MyMaterial.DrawRho(MyGr, MyPAff, indSelected)
    End Sub

    ''' <summary>
    ''' Seeded with element 0 and scanned from index 1, so the array must not be empty (MyList(0)
    ''' would throw), and a one-element array returns that value as both results. Strict comparisons
    ''' keep the first index on ties, and both index outputs are overwritten whatever was passed in.
    ''' Example: {3, 7, 7, 1} gives a maximum of 7 at index 1 and a minimum of 1 at index 3.
    ''' </summary>
    Private Sub FindMaxMin(ByVal MyList() As Double, ByRef MyValueMax As Double, ByRef MyValueMin As Double, Optional ByRef iValueMax As Integer = -1, Optional ByRef iValueMin As Integer = -1)
        iValueMax = 0
        iValueMin = 0
        MyValueMax = MyList(0)
        MyValueMin = MyList(0)
        For i As Integer = 1 To MyList.GetUpperBound(0)
            If MyList(i) > MyValueMax Then
                MyValueMax = MyList(i)
                iValueMax = i
            End If
            If MyList(i) < MyValueMin Then
                MyValueMin = MyList(i)
                iValueMin = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Plots the M-N interaction curve from paired arrays, with MNRd(i) on the horizontal axis and
    ''' NEd(i) on the vertical, on a square frame with dashed guides and value labels.
    ''' </summary>
    Public Sub DrawMNInteraction(ByVal NEd() As Double, ByVal MNRd() As Double, ByVal sWI As Single, ByVal sHI As Single, ByVal Mlabel As String, ByVal lNDC As Boolean, _
                                  ByVal NpmRd As Double, ByVal Mmax As Double, ByRef MyGr As Graphics, Optional ByVal XLeft As Single = 0, Optional ByVal YTop As Single = 0)
        Dim pMNRdMin, pMNRdMax, pNEdMin, pNEdMax, MyMax, unity As Double
        Dim mydash, pBleu As Pen
        Dim MyParAff As strucAffichage
        Dim iValueMax, iValueMin, Taille As Integer

        iValueMax = -1
        iValueMin = -1
        FindMaxMin(NEd, pNEdMax, pNEdMin, iValueMax, iValueMin)
        iValueMax = -1
        iValueMin = -1
        FindMaxMin(MNRd, pMNRdMax, pMNRdMin, iValueMax, iValueMin)
        ' Both axes are stretched to the larger maximum so the curve fills a square. Example:
        ' pNEdMax 2000 and pMNRdMax 500 give MyMax 2000, and a moment of 250 is plotted at 250 ×
        ' 2000 / 500 = 1000.
        MyMax = Math.Max(pNEdMax, pMNRdMax)

        MyParAff = GetParametresAffichage(0, 0, MyMax, MyMax, sWI, sHI)
        ' Taille doubles as the loop counter here; the eleven passes settle a margin of 3 text
        ' heights, as in DrawSectionProfile.
        For Taille = 0 To 10
            unity = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed
            MyParAff = GetParametresAffichage(-3 * unity, -3 * unity, MyMax + 6 * unity, MyMax + 6 * unity, sWI, sHI)

        Next

        ' The offset is added after fitting, so it moves the plot without changing its scale.
        MyParAff.uOri = MyParAff.uOri + XLeft
        MyParAff.vOri = MyParAff.vOri + YTop

        ' Both pens are created in this call and released at its end.
        mydash = New Pen(Color.Black)
        mydash.DashStyle = Drawing2D.DashStyle.Dash
        pBleu = New Pen(Color.Blue)
        pBleu.Width = 2
        ' Consecutive pairs are joined, so MNRd needs at least as many entries as NEd; each value
        ' is scaled by the maximum of its own axis.
        For Taille = 1 To NEd.GetUpperBound(0)
            AddLigne(MyGr, pBleu, MNRd(Taille - 1) * MyMax / pMNRdMax, NEd(Taille - 1) * MyMax / pNEdMax, MNRd(Taille) * MyMax / pMNRdMax, NEd(Taille) * MyMax / pNEdMax, MyParAff)
        Next
        ' Dashed guides: a horizontal at NpmRd/2 from Mmax back to the N axis, a horizontal at
        ' NpmRd from MNRd(0) to the axis, and a vertical from that point down to N = 0.
        AddLigne(MyGr, mydash, Mmax * MyMax / pMNRdMax, NpmRd / 2 * MyMax / pNEdMax, 0, NpmRd / 2 * MyMax / pNEdMax, MyParAff)
        AddLigne(MyGr, mydash, MNRd(0) * MyMax / pMNRdMax, NpmRd * MyMax / pNEdMax, 0, NpmRd * MyMax / pNEdMax, MyParAff)
        AddLigne(MyGr, mydash, MNRd(0) * MyMax / pMNRdMax, NpmRd * MyMax / pNEdMax, MNRd(0) * MyMax / pMNRdMax, 0, MyParAff)
        ' The axes run one text height past MyMax and carry heads only at their far ends.
        AddFleche(MyGr, Pens.Black, 0, 0, CSng(MyMax + unity), 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, CSng(MyMax + unity), MyParAff, False, True)

        ' The axis titles take the current force and length unit names from the shared unit
        ' tables.
        AddTexte(MyGr, Brushes.Black, Mlabel & " (" & tabForceUnits(indForceUnit) & "." & tabLengthUnits(indLengthUnit) & ")", MyFontCotation, MyMax + unity, 0, _
                                       0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
        AddTexte(MyGr, Brushes.Black, "N (" & tabForceUnits(indForceUnit) & ")", MyFontCotation, 0, MyMax + unity, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "O", MyFontCotation, 0, 0, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Top)

        ' Value labels are left out only for a CHS_I member with lConfinementCHS set when lNDC is
        ' False; the member is read from the shared tabMembers at indMemberEnCours, not from the
        ' arrays passed in.
        If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.CHS_I AndAlso _
            tabMembers(indMemberEnCours).CompositeSection.lConfinementCHS AndAlso lNDC = False Then
        Else
            ' Labels: MNRd(0) under the M axis, pNEdMax and NpmRd to the left of the N axis, and
            ' Mmax at the end of the NpmRd/2 guide. Positions are scaled like the curve, but the
            ' texts show the unscaled values.
            AddTexte(MyGr, Brushes.Black, GetStringInUnit(MNRd(0), _
                 Enum_TypeOfVariable.Moment, False), MyFontCotation, MNRd(0) * MyMax / pMNRdMax, -unity / 4, 0, _
                  MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)

            AddTexte(MyGr, Brushes.Black, GetStringInUnit(pNEdMax, Enum_TypeOfVariable.Force, False), MyFontCotation, -unity / 4, MyMax, 0, _
                 MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

            AddTexte(MyGr, Brushes.Black, GetStringInUnit(NpmRd, Enum_TypeOfVariable.Force, False), MyFontCotation, -unity / 4, NpmRd * MyMax / pNEdMax, 0, _
               MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

            AddTexte(MyGr, Brushes.Black, GetStringInUnit(Mmax, _
                   Enum_TypeOfVariable.Moment, False), MyFontCotation, Mmax * MyMax / pMNRdMax, NpmRd / 2 * MyMax / pNEdMax, 0, _
                    MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
        End If
        ' Only the pens made in this call are disposed; the shared Pens.Black used for the axes is
        ' left alone.
        pBleu.Dispose()
        mydash.Dispose()
    End Sub

End Module
