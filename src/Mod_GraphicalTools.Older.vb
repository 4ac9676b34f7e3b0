' Draws figures onto a GDI+ Graphics surface from world coordinates: straight and curved arrows,
' force arrows with value labels, distributed arrow diagrams, moment arrows, a hatched support,
' dimension lines, text, rectangles, circles and polygon zones. Every routine converts world
' points to pixels with xEcran and yEcran, using a strucAffichage whose scale CRed and origins
' uOri, vOri, XpMin and YpMin come from GetParametresAffichage. That function fits a world box
' into a pixel area and flips y so that it grows upward. Higher routines reuse lower ones:
' AddDistributedFleche calls AddLigne, AddFleche and AddFlecheForce. AddFlecheForce calls AddTexte
' and AddFlecheGeneral, AddFlecheMoment calls AddTexte and AddFlecheCourbe, and AddCotation calls
' AddLigne, AddFleche and AddTexte. The Draw routines at the end refit the view over several
' passes and then pass the Graphics and the final parameters to the object's own drawing method.
#Region "Imports"

Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing

#End Region ' Imports

''' <summary>
''' The module keeps no fields of its own. Every routine receives the target Graphics and a
''' strucAffichage as parameters, so the same helpers can draw into any surface at any scale. Only
''' AddTexte changes the Graphics transform, and it undoes that change before returning.
''' </summary>
Module Mod_GraphicalTools

#Region "Enumerations"

    ''' <summary>
    ''' Anchor rule used by AddTexte and AddTexteFond. Bottom places the text box above the anchor,
    ''' with its bottom edge on the point. Middle centers the box vertically on the point, and Top
    ''' hangs the box below it. Only the Select cases use these members; their numeric values never
    ''' enter any arithmetic.
    ''' </summary>
    Enum VerticalAlignement
        Bottom = 0
        Middle = 1
        Top = 2
    End Enum

#End Region ' Enumerations

#Region "Methods"

    '____________________________________________________________________________________________
    '
    '                                AddLigne
    '____________________________________________________________________________________________
    Public Sub AddLigne(ByRef MyGr As System.Drawing.Graphics, _
                        ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, _
                        ByVal ParAff As strucAffichage)

        ' Draws a straight segment between two world points with the shared black pen. Both ends
        ' pass through xEcran and yEcran, so the segment is scaled by CRed and its y direction is
        ' flipped to screen orientation.
        Dim XdJi As Single, XfJi As Single, YdJi As Single, YfJi As Single

        XdJi = xEcran(ParAff, xo)
        XfJi = xEcran(ParAff, xe)
        YdJi = yEcran(ParAff, yo)
        YfJi = yEcran(ParAff, ye)
        MyGr.DrawLine(Pens.Black, XdJi, YdJi, XfJi, YfJi)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddLigne
    '____________________________________________________________________________________________
    Public Sub AddLigne(ByRef MyGr As System.Drawing.Graphics, _
                        ByRef MyPen As System.Drawing.Pen, _
                        ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, _
                        ByVal ParAff As strucAffichage)

        ' Works like the overload above but uses the caller's pen as given. The pen is not
        ' disposed here, so the caller keeps ownership of it.
        Dim XdJi As Single, XfJi As Single, YdJi As Single, YfJi As Single

        XdJi = xEcran(ParAff, xo)
        XfJi = xEcran(ParAff, xe)
        YdJi = yEcran(ParAff, yo)
        YfJi = yEcran(ParAff, ye)
        MyGr.DrawLine(MyPen, XdJi, YdJi, XfJi, YfJi)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddRectanglePlein
    '____________________________________________________________________________________________
    Public Sub AddRectanglePlein(ByRef MyGr As System.Drawing.Graphics, _
                                 ByVal MyColor As Color, _
                                 ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, _
                                 ByVal ParAff As strucAffichage, _
                                 ByVal booContour As Boolean)

        ' Wraps the color in a temporary SolidBrush and forwards the call with filling forced on
        ' and a black outline. The brush is disposed once the drawing is done, because GDI+
        ' brushes hold unmanaged resources.
        Dim MyPenBrush As New System.Drawing.SolidBrush(MyColor)
        AddRectanglePlein(MyGr, MyPenBrush, System.Drawing.Pens.Black, xo, yo, xe, ye, ParAff, True, booContour)
        MyPenBrush.Dispose()

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddRectanglePlein
    '____________________________________________________________________________________________
    Public Sub AddRectanglePlein(ByRef MyGr As System.Drawing.Graphics, _
                                 ByVal MyBrush As System.Drawing.Brush, ByVal MyPen As System.Drawing.Pen, _
                                 ByVal xo As Double, ByVal yo As Double, ByVal xe As Double, ByVal ye As Double, _
                                 ByVal ParAff As strucAffichage, _
                                 ByVal booRemplissage As Boolean, ByVal booContour As Boolean)

        ' The corners may be given in any order, and yEcran also inverts their y order. Min
        ' therefore picks the top-left pixel corner, and Abs gives a positive width and height.
        ' Example: world corners (0,0) and (2,1) with CRed 10, uOri 5, vOri 100 and XpMin and
        ' YpMin at 0 map to pixels (5,100) and (25,90). The result is a rectangle at (5,90) that
        ' is 20 wide and 10 high.
        Dim XdJi As Single, XfJi As Single, YdJi As Single, YfJi As Single

        XdJi = xEcran(ParAff, xo)
        XfJi = xEcran(ParAff, xe)
        YdJi = yEcran(ParAff, yo)
        YfJi = yEcran(ParAff, ye)
        ' The fill is painted before the outline, so the outline stays visible on top of the
        ' filled area.
        If booRemplissage = True Then
            MyGr.FillRectangle(MyBrush, Min(XdJi, XfJi), Min(YdJi, YfJi), Abs(XfJi - XdJi), Abs(YfJi - YdJi))
        End If
        If booContour = True Then
            MyGr.DrawRectangle(MyPen, Min(XdJi, XfJi), Min(YdJi, YfJi), Abs(XfJi - XdJi), Abs(YfJi - YdJi))
        End If

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddCerclePlein
    '____________________________________________________________________________________________
    Public Sub AddCerclePlein(ByRef MyGr As System.Drawing.Graphics, _
                              ByVal MyBrush As System.Drawing.Brush, _
                              ByVal xC As Double, ByVal yC As Double, ByVal Diametre As Double, _
                              ByVal ParAff As strucAffichage, _
                              ByVal booContour As Boolean)

        ' rJi is the scaled diameter, not a radius. The ellipse's bounding square has side rJi,
        ' and its corner is moved back from the center by half of that. Example: Diametre 0.2 with
        ' CRed 100 gives a 20-pixel circle whose box starts 10 pixels left of and above the
        ' center. Only the outline pen is fixed to black; the fill uses the caller's brush.
        Dim uJi As Single, vJi As Single, rJi As Single

        uJi = xEcran(ParAff, xC)
        vJi = yEcran(ParAff, yC)
        rJi = ParAff.CRed * Diametre
        MyGr.FillEllipse(MyBrush, uJi - rJi / 2, vJi - rJi / 2, rJi, rJi)
        If booContour = True Then
            MyGr.DrawEllipse(Pens.Black, uJi - rJi / 2, vJi - rJi / 2, rJi, rJi)
        End If

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddFlecheGeneral
    '____________________________________________________________________________________________
    Public Sub AddFlecheGeneral(ByRef MyGr As Graphics, ByVal MyBrush As Brush, _
                    ByVal xP As Single, ByVal yP As Single, _
                    ByVal Ht As Single, ByVal Epb As Single, _
                    ByVal HPointe As Single, ByVal EpPointe As Single, _
                    ByVal AlphaF As Single, _
                    ByRef ParAff As strucAffichage, _
                    ByVal lContour As Boolean, ByVal lRemplissage As Boolean, ByVal lAxe As Boolean)

        Dim i As Integer

        ' Builds a seven-vertex arrow in world coordinates. Vertex 0 is the tip at (xP, yP), and
        ' vertices 1 and 6 are the head corners at height HPointe with half-width EpPointe/2.
        ' Vertices 2 to 5 outline a shaft of width Epb that reaches height Ht. With positive
        ' heights the tail lies above the tip in world y, so the arrow points down on screen.
        ' Point stores integer coordinates, so each converted Single is rounded to a whole pixel.
        Dim MyPoints(6) As Drawing.Point
        MyPoints(0).X = xEcran(ParAff, xP)
        MyPoints(0).Y = yEcran(ParAff, yP)
        MyPoints(1).X = xEcran(ParAff, xP + EpPointe / 2)
        MyPoints(1).Y = yEcran(ParAff, yP + HPointe)
        MyPoints(2).X = xEcran(ParAff, xP + Epb / 2)
        MyPoints(2).Y = yEcran(ParAff, yP + HPointe)
        MyPoints(3).X = xEcran(ParAff, xP + Epb / 2)
        MyPoints(3).Y = yEcran(ParAff, yP + Ht)
        MyPoints(4).X = xEcran(ParAff, xP - Epb / 2)
        MyPoints(4).Y = yEcran(ParAff, yP + Ht)
        MyPoints(5).X = xEcran(ParAff, xP - Epb / 2)
        MyPoints(5).Y = yEcran(ParAff, yP + HPointe)
        MyPoints(6).X = xEcran(ParAff, xP - EpPointe / 2)
        MyPoints(6).Y = yEcran(ParAff, yP + HPointe)
        ' The rotation is applied in pixel space around the tip, after conversion. AlphaF is in
        ' radians and is measured on the screen, where y grows downward, so a positive angle turns
        ' the arrow clockwise as seen. Example: a vertex 40 pixels below the tip, with AlphaF =
        ' PI/2, moves to 40 pixels left of the tip. When AlphaF is zero the loop is skipped, so
        ' the points keep their first rounding.
        If Not AlphaF = 0 Then
            Dim cosA As Single = Cos(AlphaF), sinA As Single = Sin(AlphaF)
            Dim xP2 As Single, yP2 As Single
            For i = 1 To 6
                xP2 = MyPoints(0).X + (MyPoints(i).X - MyPoints(0).X) * cosA - (MyPoints(i).Y - MyPoints(0).Y) * sinA
                yP2 = MyPoints(0).Y + (MyPoints(i).X - MyPoints(0).X) * sinA + (MyPoints(i).Y - MyPoints(0).Y) * cosA
                MyPoints(i).X = xP2
                MyPoints(i).Y = yP2
            Next i
        End If
        ' The fill and outline follow their flags independently. The outline always uses the black
        ' pen, whatever brush is passed.
        If lRemplissage Then MyGr.FillPolygon(MyBrush, MyPoints)
        If lContour Then MyGr.DrawPolygon(Pens.Black, MyPoints)
        ' The red axis is built from the unrotated tip and tail heights, converted directly with
        ' xEcran and yEcran.
        If lAxe Then
            Dim uJi As Single, vJi As Single, uDeuxJi As Single, vDeuxJi As Single
            uJi = xEcran(ParAff, xP) : vJi = yEcran(ParAff, yP)
            uDeuxJi = uJi : vDeuxJi = yEcran(ParAff, yP + Ht)
            MyGr.DrawLine(Pens.Red, uJi, vJi, uDeuxJi, vDeuxJi)
        End If

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddFlecheCourbe
    '____________________________________________________________________________________________
    Public Sub AddFlecheCourbe(ByRef MyGr As Graphics, ByVal MyBrush As Brush, _
                    ByVal xP As Single, ByVal yP As Single, _
                    ByVal AlphaO As Single, ByVal AlphaE As Single, _
                    ByVal RayInt As Single, ByVal Epb As Single, ByVal HPointe As Single, ByVal EpPointe As Single, _
                    ByRef ParAff As strucAffichage, ByVal lContour As Boolean, ByVal lRemplissage As Boolean)

        Dim sig As Single
        Dim i As Integer
        Dim xMilM As Single, xMilP As Single
        Dim yMilM As Single, yMilP As Single
        Dim Diff As Single
        Dim dAB As Single, dHa As Single
        Dim uJ1 As Single, vJ1 As Single

        ' Samples the arc in seven equal angular steps, which gives eight points per side.
        ' Example: AlphaO = 0 and AlphaE = 1.4 give Diff = 0.2 and angles 0, 0.2, ..., 1.4. Angles
        ' are in radians; if AlphaE is smaller than AlphaO, Diff is negative and the arc is traced
        ' the other way.
        Diff = (AlphaE - AlphaO) / 7
        dAB = RayInt + Epb
        Dim MyPoints(18) As Drawing.Point
        ' Points 0 to 7 walk the inner arc (radius RayInt) from AlphaO to AlphaE. Points 8 to 15
        ' return along the outer arc (radius RayInt + Epb) from AlphaE back to AlphaO, so the band
        ' outline does not cross itself.
        For i = 0 To 7
            MyPoints(i).X = xEcran(ParAff, xP + RayInt * CSng(Cos(AlphaO + i * Diff)))
            MyPoints(i).Y = yEcran(ParAff, yP + RayInt * CSng(Sin(AlphaO + i * Diff)))
            MyPoints(i + 8).X = xEcran(ParAff, xP + dAB * CSng(Cos(AlphaE - i * Diff)))
            MyPoints(i + 8).Y = yEcran(ParAff, yP + dAB * CSng(Sin(AlphaE - i * Diff)))

        Next i
        ' The head is built at the AlphaO end. Its two base corners lie on the ray at angle
        ' AlphaO, pushed outward and inward by (EpPointe - Epb)/2 beyond the band, so the base
        ' spans exactly EpPointe. Example: RayInt 0.5, Epb 0.25 and EpPointe 0.5 put the corners
        ' at radii 0.875 and 0.375.
        xMilM = xP + (dAB + (EpPointe - Epb) / 2) * CSng(Cos(AlphaO))
        xMilP = xP + (RayInt - (EpPointe - Epb) / 2) * CSng(Cos(AlphaO))
        yMilM = yP + (dAB + (EpPointe - Epb) / 2) * CSng(Sin(AlphaO))
        yMilP = yP + (RayInt - (EpPointe - Epb) / 2) * CSng(Sin(AlphaO))
        Dim loc_xM1 As Single, loc_xP1 As Single, loc_yM1 As Single, loc_yP1 As Single
        loc_xM1 = xEcran(ParAff, xMilM)
        loc_yM1 = yEcran(ParAff, yMilM)
        loc_xP1 = xEcran(ParAff, xMilP)
        loc_yP1 = yEcran(ParAff, yMilP)
        ' Points 16 and 18 are the outer and inner base corners, and point 17 between them becomes
        ' the tip. The polygon therefore runs from the end of the outer arc through the head and
        ' closes back to point 0 on the inner arc.
        MyPoints(16).X = loc_xM1 : MyPoints(16).Y = loc_yM1
        MyPoints(18).X = loc_xP1 : MyPoints(18).Y = loc_yP1
        ' (uJ1, vJ1) is the pixel vector across the head base, and dHa is its length. Dividing by
        ' dHa turns it into a unit vector, so the tip ends up HPointe times CRed pixels from the
        ' base midpoint. EpPointe must be non-zero, otherwise dHa is zero.
        uJ1 = loc_xP1 - loc_xM1
        vJ1 = loc_yP1 - loc_yM1
        dHa = Sqrt(Pow(uJ1, 2) + Pow(vJ1, 2))
        ' sig flips the sign of the perpendicular tip offset when AlphaE is smaller than AlphaO.
        ' This makes the side on which the tip appears follow the direction in which the arc was
        ' traced.
        sig = 1
        If AlphaE < AlphaO Then sig = -1
        MyPoints(17).X = loc_xM1 + (uJ1 / 2) + ((sig * vJ1) / dHa * HPointe * ParAff.CRed)
        MyPoints(17).Y = loc_yM1 + (vJ1 / 2) - (sig * uJ1 / dHa * HPointe * ParAff.CRed)

        If lRemplissage Then MyGr.FillPolygon(MyBrush, MyPoints)
        If lContour Then MyGr.DrawPolygon(Pens.Black, MyPoints)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddFlecheForce
    '____________________________________________________________________________________________
    Public Sub AddFlecheForce(ByRef MyGr As System.Drawing.Graphics, _
                              ByVal MyParAff As strucAffichage, _
                              ByVal FlecheEchelle As Double, _
                              ByVal xForce As Double, ByVal yForce As Double, _
                              ByVal dCarac As Double, ByVal hFleche As Double, _
                              ByVal Alpha As Double, _
                              ByVal Couleur As Color, ByVal lRemplissage As Boolean, ByVal lSelected As Boolean, _
                              ByVal lPositif As Boolean, ByVal Unit As Enum_TypeOfVariable)

        Dim X1Fleche As Double, Y1Fleche As Double
        Dim SensFleche As Double, CosFl As Double, SinFl As Double
        Dim ValFleche As Double
        Dim LGradBr As LinearGradientBrush
        Dim PointFleche1 As PointF, PointFleche2 As PointF

        '----> Colors definition
        Dim BkgColor As Color = Color.Cornsilk

        ' The label value is taken from the requested length before that length is clamped below.
        ' The text therefore shows hFleche / FlecheEchelle even when the drawn arrow is
        ' lengthened. Example: hFleche 0.5 with FlecheEchelle 0.1 shows 5, while dCarac 0.4 makes
        ' the drawn arrow 0.8 long.
        ValFleche = hFleche / FlecheEchelle
        If lPositif = False Then ValFleche = -ValFleche

        ' Keeps the arrow at least 2·dCarac tall. The head passed below is dCarac high, so the
        ' shaft above it is never shorter than the head.
        hFleche = Max(hFleche, 2 * dCarac)
        SensFleche = 0
        X1Fleche = 0 : Y1Fleche = 0
        ' For a negative value the arrow is turned half a turn (SensFleche = PI) about its tip, so
        ' it points the other way. X1Fleche and Y1Fleche only offset the gradient end points
        ' below; the arrow itself is still drawn from (xForce, yForce).
        If Not lPositif Then
            SensFleche = PI
            Y1Fleche = hFleche * Cos(Alpha)
            X1Fleche = hFleche * Sin(Alpha)
        End If

        ' CosFl and SinFl give the final direction, including any flip. Both gradient end points
        ' are built from them, one near the head and one further along the shaft, so the color
        ' changes along the arrow.
        CosFl = Cos(Alpha + SensFleche)
        SinFl = Sin(Alpha + SensFleche)
        ' A selected arrow fades from red to ColorActivedCell; any other arrow fades from the
        ' Cornsilk background to Couleur. In the second case the end points are passed in swapped
        ' order, so the second color sits at PointFleche1 instead of the first.
        If lSelected Then
            PointFleche1 = New PointF(xEcran(MyParAff, xForce + X1Fleche + dCarac * CosFl), yEcran(MyParAff, yForce + Y1Fleche + dCarac * SinFl))
            PointFleche2 = New PointF(xEcran(MyParAff, xForce + X1Fleche - dCarac * CosFl + hFleche * SinFl), yEcran(MyParAff, yForce + Y1Fleche + hFleche * CosFl + dCarac * SinFl))
            LGradBr = New LinearGradientBrush(PointFleche1, PointFleche2, Color.Red, ColorActivedCell)
        Else
            PointFleche2 = New PointF(xEcran(MyParAff, xForce + X1Fleche - dCarac * CosFl + hFleche * SinFl), yEcran(MyParAff, yForce + Y1Fleche + hFleche * CosFl + dCarac * SinFl))
            PointFleche1 = New PointF(xEcran(MyParAff, xForce + X1Fleche + dCarac * CosFl), yEcran(MyParAff, yForce + Y1Fleche + dCarac * SinFl))
            LGradBr = New LinearGradientBrush(PointFleche2, PointFleche1, BkgColor, Couleur)
        End If
        ' Label placement depends on the direction. For Alpha exactly 0, the text goes above the
        ' tail for a positive value and below for a negative one. For Alpha within 1e-6 of PI/2,
        ' it goes right or left at distance hFleche. Any other angle uses the opposite sides from
        ' the PI/2 case. Only the magnitude is printed, so only the arrow direction shows the
        ' sign.
        If Alpha = 0 Then
            If lPositif Then
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce, yForce + hFleche, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            Else
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce, yForce - hFleche, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)
            End If
        ElseIf Abs(Alpha - PI / 2) < 0.000001 Then
            If lPositif Then
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce + hFleche, yForce, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
            Else
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce - hFleche, yForce, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
            End If
        Else
            If lPositif Then
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce - hFleche, yForce, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)
            Else
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Abs(ValFleche), Unit, False), MyFontCotation, xForce + hFleche, yForce, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
            End If
        End If
        ' The shaft width and head height both equal dCarac, and the head is 2·dCarac wide. The
        ' outline is always drawn, the axis never is, and the fill follows lRemplissage. The
        ' gradient brush is created in this routine and disposed right after the polygon has been
        ' painted.
        AddFlecheGeneral(MyGr, LGradBr, CSng(xForce), CSng(yForce), CSng(hFleche), CSng(dCarac), CSng(dCarac), CSng(2 * dCarac), CSng(Alpha + SensFleche), MyParAff, True, lRemplissage, False)
        LGradBr.Dispose()

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddDistributedFleche
    '____________________________________________________________________________________________
    Public Sub AddDistributedFleche(ByRef MyGr As System.Drawing.Graphics, _
                                    ByVal MyParAff As strucAffichage, _
                                    ByVal FlecheEchelle As Double, _
                                    ByVal dCarac As Double, _
                                    ByVal xQ1 As Double, ByVal yQ1 As Double, ByVal xQ2 As Double, ByVal yQ2 As Double, _
                                    ByVal qQ1 As Double, ByVal qQ2 As Double, _
                                    ByVal Alpha As Double, ByVal Portee As Double, _
                                    ByVal Couleur As Color, ByVal lRemplissage As Boolean)

        Dim hMinFleche As Double, hFleche1 As Double, hFleche2 As Double
        Dim bFleche As Double, Ratio As Double, CosQ As Double, SinQ As Double
        Dim RatioF1 As Double, RatioF2 As Double, xp1Fleche As Double, xp2Fleche As Double
        Dim yp1Fleche As Double, yp2Fleche As Double

        Dim MyForcePen As Pen

        ' The pen shows the highlighted state: a 2-pixel orange-red pen when lRemplissage is set,
        ' otherwise a 1-pixel black one. It is created here and disposed at the end of this
        ' routine.
        If lRemplissage = True Then
            MyForcePen = New System.Drawing.Pen(Color.OrangeRed, 2)
        Else
            MyForcePen = New System.Drawing.Pen(Color.Black, 1)
        End If
        hMinFleche = Max(Abs(qQ1), Abs(qQ2))
        ' Ratio is 1, so the heights of the two end arrows are the absolute values of the two
        ' inputs.
        Ratio = 1 : hFleche1 = Ratio * Abs(qQ1) : hFleche2 = Ratio * Abs(qQ2)
        bFleche = hMinFleche / 4
        CosQ = Cos(Alpha) : SinQ = Sin(Alpha)
        RatioF1 = 1 : RatioF2 = 1
        ' Swaps the ends so that point 1 always has the smaller x. The heights and values move
        ' with their points, so the interpolation below always runs from left to right.
        If xQ2 < xQ1 Then
            Dim Tmp As Object
            Tmp = xQ2 : xQ2 = xQ1 : xQ1 = Tmp
            Tmp = yQ2 : yQ2 = yQ1 : yQ1 = Tmp
            Tmp = hFleche2 : hFleche2 = hFleche1 : hFleche1 = Tmp
            Tmp = qQ2 : qQ2 = qQ1 : qQ1 = Tmp
        End If
        xp1Fleche = xQ1 - hFleche1 * SinQ : xp2Fleche = xQ2 - hFleche2 * SinQ
        yp1Fleche = yQ1 + hFleche1 * CosQ : yp2Fleche = yQ2 + hFleche2 * CosQ

        ' Joins the tails of the two end arrows. Each end point is raised by its own signed value,
        ' so with mixed signs this line crosses the baseline.
        AddLigne(MyGr, MyForcePen, xQ1, yQ1 + qQ1, xQ2, yQ2 + qQ2, MyParAff)
        ' Intermediate arrows are drawn only when the horizontal extent exceeds one hundredth of
        ' Portee. Shorter spans keep just the two end arrows.
        If Abs(xQ1 - xQ2) > Portee / 100 Then
            Dim nbFleche As Integer, dHi As Double, Qi As Double, Di As Double, xi As Double, yi As Double, hFlechei As Double, xOrii As Double, yOrii As Double
            Dim i As Integer
            ' Places about ten arrows per Portee of horizontal extent, at least one, spaced evenly
            ' with nbFleche + 1 gaps. Assigning the Double to an Integer rounds it. Example:
            ' Portee 10 and an extent of 5 give nbFleche 5 and a spacing of 5/6 in x, with
            ' interior arrows at i/6 of the way.
            nbFleche = 10 * Abs(xQ1 - xQ2) / Portee
            nbFleche = Max(nbFleche, 1)
            Qi = (xQ2 - xQ1) / (nbFleche + 1)
            Di = (yQ2 - yQ1) / (nbFleche + 1)
            dHi = (hFleche2 - hFleche1) / (nbFleche + 1)
            For i = 1 To nbFleche
                xi = xQ1 + i * Qi
                yi = yQ1 + i * Di
                ' Each interior arrow's height is linearly interpolated between the signed end
                ' values. With qQ1 = 2, qQ2 = 8 and nbFleche 5, the third arrow is 2 + 6·3/6 = 5
                ' high.
                hFlechei = qQ1 + (qQ2 - qQ1) * i / (nbFleche + 1)
                xOrii = xi
                yOrii = yi + hFlechei
                ' Only the origin head is drawn, at (xi, yi) on the baseline; the shaft reaches up
                ' or down to the envelope. The head size is fixed in pixels by AddFleche.
                AddFleche(MyGr, MyForcePen, CSng(xi), CSng(yi), CSng(xOrii), CSng(yOrii), MyParAff, True, False)
            Next i
        End If
        ' The end arrows reuse AddFlecheForce with the absolute values and with the sign passed as
        ' lPositif. Its fill flag is fixed to True, and lRemplissage here becomes its selection
        ' flag, which chooses the red gradient.
        AddFlecheForce(MyGr, MyParAff, FlecheEchelle, xQ1, yQ1, dCarac, hFleche1, RatioF1 * Alpha, Couleur, True, lRemplissage, qQ1 >= 0, Enum_TypeOfVariable.LineForce)
        AddFlecheForce(MyGr, MyParAff, FlecheEchelle, xQ2, yQ2, dCarac, hFleche2, RatioF2 * Alpha, Couleur, True, lRemplissage, qQ2 >= 0, Enum_TypeOfVariable.LineForce)
        MyForcePen.Dispose()

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddFlecheMoment
    '____________________________________________________________________________________________
    Public Sub AddFlecheMoment(ByRef MyGr As Graphics, _
                    ByVal MyParAff As strucAffichage, _
                    ByVal Portee As Double, ByVal yRef As Double, _
                    ByVal lGauche As Boolean, ByVal lPositif As Boolean, _
                    ByVal lRemplissage As Boolean, _
                    ByVal dCarac As Double, ByVal Moment As Double)

        Dim beta1 As Double, beta2 As Double, xCentre As Double
        Dim LGradBr As Drawing2D.LinearGradientBrush
        Dim PointFleche1 As PointF, PointFleche2 As PointF

        Dim BkgColor As Color = SystemColors.Control

        ' At the left end the curved arrow is centered 3/4·dCarac left of x = 0; at the right end
        ' it is centered 3/4·dCarac beyond Portee. beta1 and beta2 are the arc's end angles in
        ' radians and span a quarter turn on the outer side of the end. beta2 is passed as AlphaO
        ' to AddFlecheCourbe, so the head sits at beta2.
        If lGauche = True Then
            xCentre = -dCarac * (3 / 4)
            If lPositif = True Then
                beta1 = 3 * PI / 4
                beta2 = 5 * PI / 4
                ' Both gradient colors are the same, so the brush paints a uniform fill. It uses
                ' ColorActivedCell when lRemplissage is set and the system control color
                ' otherwise.
                If lRemplissage Then
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2))
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche1, PointFleche2, ColorActivedCell, ColorActivedCell)
                Else
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, BkgColor, BkgColor)
                End If
                ' The label is placed on the circle of radius 3/4·dCarac at angle beta1, the tail
                ' end of the arc. It is aligned so that it sits outside the arrow, here above and
                ' to the left. The signed moment is printed, unlike the force labels, which show
                ' only the magnitude.
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xCentre + (3 * dCarac / 4) * Cos(beta1), yRef + (3 * dCarac / 4) * Sin(beta1), 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
            Else
                beta1 = 5 * PI / 4
                beta2 = 3 * PI / 4
                If lRemplissage Then
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, ColorActivedCell, ColorActivedCell)
                Else
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, BkgColor, BkgColor)
                End If
                ' For the opposite sign the two angles swap. The head moves to the upper part of
                ' the arc, and the label moves to the lower left, hanging below its anchor.
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xCentre + (3 * dCarac / 4) * Cos(beta1), yRef + (3 * dCarac / 4) * Sin(beta1), 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Top)
            End If
        Else
            ' Mirror image of the left-end branch around the right end. A positive value puts the
            ' head at PI/4 and the label at the lower right.
            xCentre = Portee + dCarac * (3 / 4)
            If lPositif = True Then
                beta1 = -PI / 4
                beta2 = PI / 4
                If lRemplissage Then
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, ColorActivedCell, ColorActivedCell)
                Else
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2 + dCarac / 3))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, BkgColor, BkgColor)
                End If
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xCentre + (3 * dCarac / 4) * Cos(beta1), yRef + (3 * dCarac / 4) * Sin(beta1), 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)
            Else
                beta1 = PI / 4
                beta2 = -PI / 4
                If lRemplissage Then
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, ColorActivedCell, ColorActivedCell)
                Else
                    PointFleche2 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef - dCarac / 2 - dCarac / 3))
                    PointFleche1 = New PointF(xEcran(MyParAff, xCentre), yEcran(MyParAff, yRef + dCarac / 2))
                    LGradBr = New Drawing2D.LinearGradientBrush(PointFleche2, PointFleche1, BkgColor, BkgColor)
                End If
                AddTexte(MyGr, Brushes.Black, GetStringInUnit(Moment, Enum_TypeOfVariable.Moment, False), MyFontCotation, xCentre + (3 * dCarac / 4) * Cos(beta1), yRef + (3 * dCarac / 4) * Sin(beta1), 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            End If
        End If
        ' Draws an arc of radius dCarac/2 with a band width of dCarac/4, a head length of dCarac/3
        ' and a head width of dCarac/2. The outline and fill are always drawn. The brush belongs
        ' to this routine and is disposed after drawing.
        AddFlecheCourbe(MyGr, LGradBr, CSng(xCentre), CSng(yRef), CSng(beta2), CSng(beta1), CSng(dCarac / 2), CSng(dCarac / 4), CSng(dCarac / 3), CSng(dCarac / 2), MyParAff, True, True)
        LGradBr.Dispose()

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddCantilever
    '____________________________________________________________________________________________
    Public Sub AddCantilever(ByRef MyGr As System.Drawing.Graphics, _
                             ByVal MyPen As Pen, _
                             ByVal xo As Double, ByVal yo As Double, _
                             ByVal hSection As Double, _
                             ByVal Angle As Double, _
                             ByVal ParAff As strucAffichage)

        Dim XdJi As Single, YdJi As Single, dJi As Single
        Dim MyPointF As Drawing.PointF, MyPoint1 As Drawing.PointF
        Dim i As Integer

        ' Works in pixel space. The anchor is converted once and hSection is turned into a pixel
        ' length. Every further point is then an offset from PointFromPoint, whose angles are in
        ' degrees.
        XdJi = xEcran(ParAff, xo)
        YdJi = yEcran(ParAff, yo)
        dJi = lEcran(ParAff, hSection)

        ' The thick line runs 1.5·dJi toward Angle - 90 and 0.5·dJi toward Angle + 90, 2·dJi in
        ' total. Example: dJi = 20 gives a 40-pixel wall that reaches 30 pixels one way and 10 the
        ' other.
        MyPointF = PointFromPoint(XdJi, YdJi, Angle - 90, 1.5 * dJi)
        MyPoint1 = PointFromPoint(XdJi, YdJi, Angle + 90, 0.5 * dJi)
        ' The caller's pen is changed in place: width 3 for the wall, then width 1 for the
        ' hatching. It is left at width 1 afterwards, whatever its width was on entry.
        MyPen.Width = 3
        MyGr.DrawLine(MyPen, MyPointF, MyPoint1)
        MyPen.Width = 1
        ' Draws ten hatch strokes, each the diagonal of a dJi/5 square (length dJi/5·√2 toward
        ' Angle - 225). They start every dJi/5 along Angle - 270, which is the same direction as
        ' Angle + 90. Ten steps of dJi/5 cover the 2·dJi wall exactly.
        For i = 1 To 10
            MyPoint1 = PointFromPoint(MyPointF, Angle - 225, (dJi / 5) * Sqrt(2))
            MyGr.DrawLine(MyPen, MyPointF, MyPoint1)
            MyPointF = PointFromPoint(MyPointF, Angle - 270, dJi / 5)
        Next i

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddFleche
    '____________________________________________________________________________________________
    Public Sub AddFleche(ByRef MyGr As Graphics, ByVal MyPen As Pen, _
                    ByVal xo As Single, ByVal yo As Single, ByVal xe As Single, ByVal ye As Single, _
                    ByRef ParAff As strucAffichage, _
                    ByVal lOrigine As Boolean, ByVal lExtremite As Boolean)

        Dim Rap As Single
        Dim Norme As Single
        Dim DeltaE As Single, a As Double
        Dim e As Single
        Dim f As Single, h As Single
        Dim uJ1 As Single, vJ1 As Single, uJ2 As Single, vJ2 As Single, uJi As Single, vJi As Single, uEcran As Single, vEcran As Single
        Dim pJ As Single, qJ As Single

        uEcran = xEcran(ParAff, xo)
        vEcran = yEcran(ParAff, yo)
        pJ = xEcran(ParAff, xe)
        qJ = yEcran(ParAff, ye)
        ' The shaft is drawn before the length check. When both ends map to the same pixel, only
        ' the heads are skipped.
        MyGr.DrawLine(MyPen, uEcran, vEcran, pJ, qJ)
        Norme = Sqrt(Pow(pJ - uEcran, 2) + Pow(qJ - vEcran, 2))
        DeltaE = (pJ - uEcran) * (1.967F - uEcran) + (qJ - vEcran) * (1.17F - vEcran)
        If Norme = 0 Then Exit Sub
        '-------------------------------> Vecteur unitaire u
        uJ1 = (pJ - uEcran) / Norme
        vJ1 = (qJ - vEcran) / Norme
        ' Removes from the vector (1.967 - u, 1.17 - v) its component along the shaft, leaving a
        ' vector perpendicular to the shaft, which is then scaled to unit length. DeltaE is the
        ' dot product used for this projection, and Norme squared is the squared shaft length.
        uJi = 1.967 - uEcran - (DeltaE / Pow(Norme, 2)) * (pJ - uEcran)
        vJi = 1.17 - vEcran - (DeltaE / Pow(Norme, 2)) * (qJ - vEcran)
        Rap = Sqrt(Pow(uJi, 2) + Pow(vJi, 2))
        uJi = uJi / Rap
        vJi = vJi / Rap
        ' Each head arm is f = 6 pixels long and opens by e = 0.45 across the shaft for each unit
        ' along it. a = 1/√(1 + e²) normalizes the arm direction, so every arm is exactly f pixels
        ' at any zoom. Example: a ≈ 0.912, so an arm covers 5.47 pixels along the shaft and 2.46
        ' across it.
        e = 0.9 * 0.5
        f = 6
        a = Pow(1 / (1 + Pow(e, 2)), 0.5)
        '-------------------------------> Vecteur v
        uJ2 = f * a * (-uJ1 + e * uJi) : vJ2 = f * a * (-vJ1 + e * vJi)
        h = 1
        If lExtremite = True Then MyGr.DrawLine(MyPen, pJ, qJ, pJ + h * uJ2, qJ + h * vJ2)
        If lOrigine = True Then MyGr.DrawLine(MyPen, uEcran, vEcran, uEcran - h * uJ2, vEcran - h * vJ2)
        uJi = -f * a * (uJ1 + e * uJi) : vJi = -f * a * (vJ1 + e * vJi)
        If lExtremite = True Then MyGr.DrawLine(MyPen, pJ, qJ, pJ + h * uJi, qJ + h * vJi)
        If lOrigine = True Then
            MyGr.DrawLine(MyPen, uEcran, vEcran, uEcran - h * uJi, vEcran - h * vJi)
            ' The origin head gets a third stroke. Minus half the sum of the two arms equals f·a
            ' along the shaft, which gives a short line down the middle of the head.
            MyGr.DrawLine(MyPen, uEcran, vEcran, uEcran - h * uJi / 2 - h * uJ2 / 2, vEcran - h * vJ2 / 2 - h * vJi / 2)
        End If

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddCotation
    '____________________________________________________________________________________________
    Public Sub AddCotation(ByVal Chaine As String, ByRef MyGr As Graphics, _
                    ByRef ParAff As strucAffichage, ByVal MyPen As Pen, ByVal MyPenBrush As SolidBrush, _
                    ByVal xOri As Double, ByVal xExt As Double, _
                    ByVal yOri As Double, ByVal yExt As Double, _
                    ByVal vCote As Double, ByVal lEntoure As Boolean, _
                    ByVal DirectionCotation As enu_DirectionCotation)

        Dim alpha As Double, LChaine As Double
        Dim xDJ As Double, yDJ As Double, xFJ As Double, yFJ As Double
        Dim xDTJ As Double, yDTJ As Double, LOriginal As Double
        Dim myString As String

        myString = Chaine
        ' LChaine is the text width converted to world units, by dividing its pixel width by CRed.
        ' This lets it be compared with the measured length and used to extend the leader line in
        ' world coordinates.
        LChaine = MyGr.MeasureString(myString, MyFontCotation).Width / ParAff.CRed

        '____________________________________  Long carac / steer --> en mètre
        If DirectionCotation = enu_DirectionCotation.Horizontal Then
            alpha = 0
            xDJ = xOri : xFJ = xExt
            ' A positive vCote puts the dimension line above the higher of the two points, and a
            ' negative one puts it below the lower point, so the line clears both measured points.
            If vCote > 0 Then
                yDJ = Max(yOri, yExt) + vCote
                yFJ = Max(yOri, yExt) + vCote
            Else
                yDJ = Min(yOri, yExt) + vCote
                yFJ = Min(yOri, yExt) + vCote
            End If
            '--------------------->
            xDTJ = xFJ + LChaine
            yDTJ = yFJ
            LOriginal = Abs(xExt - xOri)
        ElseIf DirectionCotation = enu_DirectionCotation.Vertical Then
            ' Vertical dimensions are offset to the left by a positive vCote. Their text is
            ' rotated by -90 degrees, which on a screen where y points down reads from bottom to
            ' top.
            alpha = -90
            xDJ = xOri - vCote : xFJ = xDJ
            yDJ = yOri : yFJ = yExt
            xDTJ = xFJ : yDTJ = yFJ + LChaine
            LOriginal = Abs(yExt - yOri)
        Else
            ' Screen y runs opposite to world y, so the segment's angle is negated before it is
            ' converted to degrees for AddTexte. A vertical segment would divide by zero, so it
            ' gets its own -90 case.
            If xExt = xOri Then
                alpha = -90
            Else
                alpha = -Atan((yExt - yOri) / (xExt - xOri)) / PI * 180 ' Angle en degré
            End If
            If yExt = yOri Then
                xDJ = xOri : xFJ = xExt
                yDJ = yOri + vCote : yFJ = yExt + vCote
                xDTJ = xFJ + LChaine : yDTJ = yFJ
                LOriginal = Abs(xExt - xOri)
            Else
                ' For an oblique segment the offset points move perpendicular to it by vCote. The
                ' x shift is vCote·|dy|/L, and the y shift follows the perpendicular slope -dx/dy.
                ' Example: from (0,0) to (3,4) with vCote 1, the divisor is √(9/16 + 1) = 1.25, so
                ' xDJ = 0.8 and yDJ = 0.75·(0 − 0.8) = −0.6, exactly 1 away.
                xDJ = xOri + vCote / Sqrt(Pow(xExt - xOri, 2) / Pow(yExt - yOri, 2) + 1) ' x + A(x-x0)+B=0, A*(xOri-xDJ)+B=vCote et x²+y²=1
                yDJ = (xExt - xOri) / (yExt - yOri) * (xOri - xDJ) + yOri
                xFJ = xExt + vCote / Sqrt(Pow(xExt - xOri, 2) / Pow(yExt - yOri, 2) + 1) ' x + A(x-x0)+B=0, A*(xOri-xDJ)+B=vCote et x²+y²=1
                yFJ = (xExt - xOri) / (yExt - yOri) * (xExt - xFJ) + yExt
                xDTJ = xFJ + LChaine
                yDTJ = yFJ + (xExt - xOri) / (yExt - yOri) * (xExt - xFJ + LChaine)
                LOriginal = Sqrt(Pow(xExt - xOri, 2) + Pow(yExt - yOri, 2))
            End If

        End If
        ' Extension lines join each measured point to its offset point. The dimension line is then
        ' drawn with heads at both ends.
        AddLigne(MyGr, MyPen, xOri, yOri, xDJ, yDJ, ParAff)
        AddLigne(MyGr, MyPen, xExt, yExt, xFJ, yFJ, ParAff)
        AddFleche(MyGr, MyPen, CSng(xDJ), CSng(yDJ), CSng(xFJ), CSng(yFJ), ParAff, True, True)
        ' When the text is longer than the measured distance it cannot fit between the heads. A
        ' leader of the text's length is then drawn beyond the end, and the text is left-aligned
        ' there. Otherwise the text is centered on the dimension line. In both cases Bottom
        ' alignment keeps it above the line.
        If LChaine > LOriginal Then
            AddLigne(MyGr, MyPen, xFJ, yFJ, xDTJ, yDTJ, ParAff)
            AddTexte(MyGr, MyPenBrush, myString, MyFontCotation, xFJ, yFJ, alpha, ParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom, lEntoure, MyPen)
        Else
            AddTexte(MyGr, MyPenBrush, myString, MyFontCotation, (xDJ + xFJ) / 2, (yDJ + yFJ) / 2, alpha, ParAff, HorizontalAlignment.Center, VerticalAlignement.Bottom, lEntoure, MyPen)
        End If

    End Sub

    Public Sub AddCotation(ByRef MyGr As Graphics, ByVal MyPen As Pen, ByVal MyPenBrush As SolidBrush, _
                           ByRef ParAff As strucAffichage, _
                           ByVal xOri As Double, ByVal xExt As Double, _
                           ByVal yOri As Double, ByVal yExt As Double, _
                           ByVal vCote As Double, ByVal lEntoure As Boolean, _
                           ByVal DirectionCotation As enu_DirectionCotation)

        Dim dCarac As Double
        Dim ChaineCota As String

        ' The label is the measured length in the chosen direction: |dx| for horizontal, |dy| for
        ' vertical, and the true distance otherwise. A length of 1e-6 or less leaves the string
        ' empty, and then nothing is drawn.
        ChaineCota = ""
        If DirectionCotation = enu_DirectionCotation.Horizontal Then
            If Abs(xExt - xOri) > 0.000001 Then
                dCarac = Abs(xExt - xOri)
                ChaineCota = GetStringInUnit(dCarac, Enum_TypeOfVariable.Length, False)
            End If
        ElseIf DirectionCotation = enu_DirectionCotation.Vertical Then
            If Abs(yExt - yOri) > 0.000001 Then
                dCarac = Abs(yExt - yOri)
                ChaineCota = GetStringInUnit(dCarac, Enum_TypeOfVariable.Length, False)
            End If
        Else
            dCarac = Sqrt(Pow(xExt - xOri, 2) + Pow(yExt - yOri, 2))
            If dCarac > 0.000001 Then
                dCarac = Sqrt(Pow(xExt - xOri, 2) + Pow(yExt - yOri, 2))
                ChaineCota = GetStringInUnit(dCarac, Enum_TypeOfVariable.Length, False)
            End If
        End If

        If Not (ChaineCota = "") Then
            AddCotation(ChaineCota, MyGr, ParAff, MyPen, MyPenBrush, xOri, xExt, yOri, yExt, vCote, lEntoure, DirectionCotation)
        End If

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddTexte
    '____________________________________________________________________________________________
    Public Sub AddTexte(ByRef MyGr As Graphics, _
                        ByVal MyPenBrush As Brush, _
                        ByVal Chaine As String, ByVal MyFont As Font, _
                        ByVal xo As Double, ByVal yo As Double, _
                        ByVal Angle As Double, _
                        ByVal ParAff As strucAffichage, _
                        ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement)

        ' Draws plain text without a frame. The black pen only fills the full overload's parameter
        ' and is not used while lEntoure is False.
        AddTexte(MyGr, MyPenBrush, Chaine, MyFont, xo, yo, Angle, ParAff, HAlign, VAlign, False, System.Drawing.Pens.Black)
    End Sub

    Public Sub AddTexte(ByRef MyGr As Graphics, _
                        ByVal MyPenBrush As Brush, _
                        ByVal Chaine As String, ByVal MyFont As Font, _
                        ByVal xo As Double, ByVal yo As Double, _
                        ByVal Angle As Double, _
                        ByVal ParAff As strucAffichage, _
                        ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement, _
                        ByVal lEntoure As Boolean, ByVal MyPen As Pen)

        Dim lJ As Single, hJ As Single, xJi As Single, yJi As Single
        Dim MyTextSize As Drawing.SizeF

        xJi = xEcran(ParAff, xo)
        yJi = yEcran(ParAff, yo)
        ' The alignment offsets lJ and hJ are measured in pixels on the unrotated text box. The
        ' string is then drawn at (−lJ, −hJ) in a coordinate system whose origin is the anchor, so
        ' the chosen edge or center lands on the anchor. Example: a 40 × 12 text with Center and
        ' Bottom starts 20 pixels left of the anchor and 12 above it.
        MyTextSize = MyGr.MeasureString(Chaine, MyFont)
        '-----------------------------> Horizontal Alignement
        Select Case HAlign
            Case HorizontalAlignment.Center : lJ = MyTextSize.Width / 2
            Case HorizontalAlignment.Left : lJ = 0
            Case HorizontalAlignment.Right : lJ = MyTextSize.Width
        End Select
        '-----------------------------> Vertical Alignement 
        Select Case VAlign
            Case VerticalAlignement.Bottom : hJ = MyTextSize.Height
            Case VerticalAlignement.Middle : hJ = MyTextSize.Height / 2
            Case VerticalAlignement.Top : hJ = 0
        End Select
        ' Appending the rotation and then the translation turns the text about the anchor. Angle
        ' is in degrees, and positive values turn clockwise on screen. Undoing the translation
        ' first and the rotation second, both appended, restores the transform the Graphics had on
        ' entry, which later drawing calls depend on.
        MyGr.RotateTransform(Angle, MatrixOrder.Append)
        MyGr.TranslateTransform(xJi, yJi, MatrixOrder.Append)
        ' The frame adds 2 pixels of padding on each side horizontally and none vertically.
        If lEntoure Then MyGr.DrawRectangle(MyPen, -lJ - 2, -hJ, MyTextSize.Width + 4, MyTextSize.Height)
        MyGr.DrawString(Chaine, MyFont, MyPenBrush, -lJ, -hJ)
        MyGr.TranslateTransform(-xJi, -yJi, MatrixOrder.Append)
        MyGr.RotateTransform(-Angle, MatrixOrder.Append)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                AddTexteFond
    '____________________________________________________________________________________________
    Public Sub AddTexteFond(ByRef MyGr As Graphics, _
                            ByVal MyPenBrush As Brush, _
                            ByVal Chaine As String, ByVal MyFont As Font, _
                            ByVal xo As Single, ByVal yo As Single, _
                            ByVal ParAff As strucAffichage, _
                            ByVal HAlign As HorizontalAlignment, ByVal VAlign As VerticalAlignement, _
                            ByVal MyBrushFond As System.Drawing.Brush, ByVal MyPen As Pen)

        Dim lJ As Single, hJ As Single, xJi As Single, yJi As Single
        Dim TextSize As Drawing.SizeF

        ' Uses the same alignment as AddTexte but without rotation, computed directly in pixel
        ' coordinates. The background is filled and framed before the string is drawn, so the text
        ' appears on top.
        xJi = xEcran(ParAff, xo)
        yJi = yEcran(ParAff, yo)
        TextSize = MyGr.MeasureString(Chaine, MyFont)
        '-----------------------------> Horizontal Alignement
        Select Case HAlign
            Case HorizontalAlignment.Center : lJ = TextSize.Width / 2
            Case HorizontalAlignment.Left : lJ = 0
            Case HorizontalAlignment.Right : lJ = TextSize.Width
        End Select
        '-----------------------------> Vertical Alignement
        Select Case VAlign
            Case VerticalAlignement.Bottom : hJ = TextSize.Height
            Case VerticalAlignement.Middle : hJ = TextSize.Height / 2
            Case VerticalAlignement.Top : hJ = 0
        End Select
        MyGr.FillRectangle(MyBrushFond, xJi - lJ - 2, yJi - hJ, TextSize.Width + 4, TextSize.Height)
        MyGr.DrawRectangle(MyPen, xJi - lJ - 2, yJi - hJ, TextSize.Width + 4, TextSize.Height)
        MyGr.DrawString(Chaine, MyFont, MyPenBrush, xJi - lJ, yJi - hJ)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                xEcran
    '____________________________________________________________________________________________
    Public Function xEcran(ByVal ParAff As strucAffichage, ByVal xReel As Double) As Single
        ' Maps world x to pixel x: the value is taken relative to XpMin, scaled by CRed and
        ' shifted by uOri. Example: uOri 10, CRed 2 and XpMin 0 map x = 5 to pixel 20.
        Return CSng(ParAff.uOri + ParAff.CRed * (xReel - ParAff.XpMin))
    End Function

    '____________________________________________________________________________________________
    '
    '                                yEcran
    '____________________________________________________________________________________________
    Public Function yEcran(ByVal ParAff As strucAffichage, ByVal yReel As Double) As Single
        ' Maps y the same way, but subtracts from vOri, because pixel y grows downward while world
        ' y grows upward. Example: vOri 200, CRed 2 and YpMin 0 map y = 5 to pixel 190, so larger
        ' y appears higher on screen.
        Return CSng(ParAff.vOri - ParAff.CRed * (yReel - ParAff.YpMin))
    End Function

    '____________________________________________________________________________________________
    '
    '                                xLocal
    '____________________________________________________________________________________________
    Public Function xLocal(ByVal ParAff As strucAffichage, ByVal xSouris As Single) As Single

        ' Inverse of xEcran; it turns a pixel x, such as a mouse position, back into world units.
        ' With the example above, pixel 20 gives back 5. CRed must be non-zero.
        Return CSng(ParAff.XpMin + (xSouris - ParAff.uOri) / ParAff.CRed)

    End Function

    '____________________________________________________________________________________________
    '
    '                                yLocal
    '____________________________________________________________________________________________
    Public Function yLocal(ByVal ParAff As strucAffichage, ByVal yEcran As Single) As Single

        ' Inverse of yEcran. The sign is reversed for the flipped axis, so with the example above
        ' pixel 190 gives back 5.
        Return CSng(ParAff.YpMin - (yEcran - ParAff.vOri) / ParAff.CRed)

    End Function

    '____________________________________________________________________________________________
    '
    '                                lEcran
    '____________________________________________________________________________________________
    Public Function lEcran(ByVal ParAff As strucAffichage, ByVal lReel As Double) As Single

        ' Scales a length by CRed without applying any origin. It suits sizes such as thicknesses,
        ' not positions.
        Return CSng(ParAff.CRed * lReel)

    End Function

    '____________________________________________________________________________________________
    '
    '                                PointFromPoint
    '____________________________________________________________________________________________
    Public Function PointFromPoint(ByVal OriginPoint As PointF, ByVal Angle As Double, ByVal Length As Double) As PointF

        ' Angle is in degrees. In pixel coordinates, where y points down, a positive angle turns
        ' clockwise on screen. Angle 90 with Length 10 moves the point 10 pixels down.
        Return New PointF With {.X = CSng(OriginPoint.X + Length * Math.Cos(Angle * Math.PI / 180)), .Y = CSng(OriginPoint.Y + Length * Math.Sin(Angle * Math.PI / 180))}

    End Function

    Public Function PointFromPoint(ByVal xo As Single, ByVal yo As Single, ByVal Angle As Double, ByVal Length As Double) As PointF
        Dim OriginPoint As New PointF(xo, yo)
        Return PointFromPoint(OriginPoint, Angle, Length)
    End Function

    '____________________________________________________________________________________________
    '
    '                                GetParametresAffichage
    '____________________________________________________________________________________________
    Public Function GetParametresAffichage(ByVal xOri As Double, ByVal yOri As Double, _
                                           ByVal xLarg As Double, ByVal yHaut As Double, _
                                           ByVal sWI As Double, ByVal sHI As Double) As strucAffichage

        Dim RX As Double, RY As Double

        ' Fits a world box of xLarg by yHaut, starting at (xOri, yOri), into a pixel area of sWI
        ' by sHI. The smaller of the two ratios keeps the aspect ratio, and RAPPORTCADRE then
        ' scales it. uOri leaves equal side margins, and vOri is the pixel row of yOri, the bottom
        ' of the box, which centers it vertically. A zero width or height falls back to a ratio of
        ' 1 instead of dividing by zero. Example: sWI 400, sHI 300, xLarg 10 and yHaut 5 give RX
        ' 40 and RY 60, so 40 is used.
        GetParametresAffichage.XpMin = xOri
        GetParametresAffichage.YpMin = yOri
        If xLarg = 0 Then RX = 1 Else RX = sWI / xLarg
        If yHaut = 0 Then RY = 1 Else RY = sHI / yHaut
        GetParametresAffichage.CRed = ConstantesDessin3D.RAPPORTCADRE * Min(RX, RY)
        GetParametresAffichage.uOri = (sWI - GetParametresAffichage.CRed * xLarg) / 2
        GetParametresAffichage.vOri = (sHI + GetParametresAffichage.CRed * yHaut) / 2

    End Function

    Public Function GetParametresAffichage(ByVal xPtGauche As Single, ByVal yPtHaut As Single, _
                                           ByVal xLarg As Single, ByVal yHaut As Single, _
                                           ByVal sWI As Single, ByVal sHI As Single, _
                                           ByVal xLeft As Single, ByVal yTop As Single)

        Dim RX As Single, RY As Single
        Dim ParAff As strucAffichage

        ' Performs the same fit as the overload above. The origins are then shifted by xLeft and
        ' yTop, which lets the view sit anywhere inside a larger surface.
        ParAff.XpMin = xPtGauche
        ParAff.YpMin = yPtHaut
        If xLarg = 0 Then RX = 1 Else RX = sWI / xLarg
        If yHaut = 0 Then RY = 1 Else RY = sHI / yHaut
        If RX < RY Then ParAff.CRed = ConstantesDessin3D.RAPPORTCADRE * RX Else ParAff.CRed = ConstantesDessin3D.RAPPORTCADRE * RY
        ParAff.uOri = xLeft + (sWI - ParAff.CRed * xLarg) / 2
        ParAff.vOri = yTop + (sHI + ParAff.CRed * yHaut) / 2
        Return ParAff

    End Function

    '____________________________________________________________________________________________
    '
    '                                RemplirZone
    '____________________________________________________________________________________________
    Public Sub RemplirZone(ByVal MyGr As Graphics, ByVal MyBrush As Brush, _
                           ByVal xPts() As Single, ByVal yPts() As Single, ByVal nbPts As Integer, _
                           ByVal parAff As strucAffichage, ByVal lContour As Boolean)

        Dim i As Integer
        ' Uses only the first nbPts entries of each coordinate array, so both arrays must hold at
        ' least that many. The polygon closes automatically between the last point and the first.
        Dim MyPoints(nbPts - 1) As PointF

        For i = 0 To nbPts - 1
            MyPoints(i).X = xEcran(parAff, xPts(i))
            MyPoints(i).Y = yEcran(parAff, yPts(i))
        Next i
        MyGr.FillPolygon(MyBrush, MyPoints)
        If lContour Then MyGr.DrawPolygon(Pens.Black, MyPoints)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                ContourZone
    '____________________________________________________________________________________________
    Public Sub ContourZone(ByVal MyGr As Graphics, ByVal MyPen As Pen, _
                           ByVal xPts() As Single, ByVal yPts() As Single, ByVal nbPts As Integer, _
                           ByVal parAff As strucAffichage)

        Dim i As Integer
        ' Outline-only counterpart of RemplirZone, drawn with the caller's pen instead of black.
        Dim MyPoints(nbPts - 1) As Drawing.PointF

        For i = 0 To nbPts - 1
            MyPoints(i).X = xEcran(parAff, xPts(i))
            MyPoints(i).Y = yEcran(parAff, yPts(i))
        Next i
        MyGr.DrawPolygon(MyPen, MyPoints)

    End Sub

    '____________________________________________________________________________________________
    '
    '                                Drawing
    '____________________________________________________________________________________________
    Public Sub DrawSectionProfile(ByVal MySection As cls_Section, ByVal MyGr As System.Drawing.Graphics, _
                                  ByVal sWI As Single, ByVal sHI As Single, ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean)
        Dim i As Integer, CR As Double, LTxt As Double

        ' The first fit ignores labels. Each later pass measures one text line's height in world
        ' units at the current scale and refits with margins of that size. The margin shrinks the
        ' scale and the scale changes the margin, so the eleven passes let the two values settle.
        ' The section is taken as centered on the origin, with three text heights of margin left
        ' and right, one below and three above.
        Dim ParAff As strucAffichage = GetParametresAffichage(0, 0, MySection.Bf, MySection.Ht, sWI, sHI)
        For i = 0 To 10
            CR = ParAff.CRed
            LTxt = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
            ParAff = GetParametresAffichage(-MySection.Bf / 2 - 3 * LTxt, -MySection.Ht / 2 - LTxt, MySection.Bf + 6 * LTxt, MySection.Ht + 4 * LTxt, sWI, sHI)
        Next i
        ' The view parameters are computed here, but the section object does the actual drawing.
        ' It receives the Graphics and the pixel size together with the parameters.
        MySection.DrawSection(MyGr, sHI, sWI, ParAff, lShowSymbol, lShowCotation)

    End Sub

    Public Sub DrawCompositeSection(ByVal MyCompositeSection As cls_CompositeSection, _
                                    ByRef MyGr As System.Drawing.Graphics, _
                                    ByVal sWI As Single, ByVal sHI As Single, _
                                    ByVal indSelectedLayer As Integer, ByVal indSelectedBar As Integer, _
                                    ByVal lShowSymbol As Boolean, ByVal lShowCotation As Boolean, _
                                    Optional XLeft As Single = 0, Optional YTop As Single = 0)
        Dim i As Integer, CR As Double, LTxt As Double

        ' Same settling loop, with four text heights of margin on every side of the centered
        ' composite section.
        Dim ParAff As strucAffichage = GetParametresAffichage(0, 0, MyCompositeSection.b, MyCompositeSection.h, sWI, sHI)
        For i = 0 To 10
            CR = ParAff.CRed
            LTxt = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
            ParAff = GetParametresAffichage(-MyCompositeSection.b / 2 - 4 * LTxt, -MyCompositeSection.h / 2 - 4 * LTxt, MyCompositeSection.b + 8 * LTxt, MyCompositeSection.h + 8 * LTxt, sWI, sHI)
        Next i
        ' The offsets are added after fitting, so they move the picture without changing its
        ' scale.
        ParAff.uOri += XLeft
        ParAff.vOri += YTop
        MyCompositeSection.DrawSection(MyGr, sHI, sWI, ParAff, indSelectedLayer, indSelectedBar, lShowSymbol, lShowCotation)

    End Sub

    Public Sub DrawCP(ByVal MyMaterial As cls_ProtectionMaterial, ByRef MyGr As System.Drawing.Graphics, _
                      ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)
        Dim i As Integer, CR As Double, LTxt As Double

        ' FindMaxMinCP must run first because it supplies the maxima read on the next line. The
        ' plotted box is square, sized by the larger of the two maxima, with two text heights of
        ' margin on every side.
        MyMaterial.FindMaxMinCP()
        Dim LMate As Double = Max(MyMaterial.maxT_CP, MyMaterial.maxCP)
        Dim ParAff As strucAffichage = GetParametresAffichage(0, 0, LMate, LMate, sWI, sHI)
        For i = 0 To 10
            CR = ParAff.CRed
            LTxt = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
            ParAff = GetParametresAffichage(-2 * LTxt, -2 * LTxt, LMate + 4 * LTxt, LMate + 4 * LTxt, sWI, sHI)
        Next i
        MyMaterial.DrawCP(MyGr, ParAff, indSelected)

    End Sub

    Public Sub DrawLambda(ByVal MyMaterial As cls_ProtectionMaterial, ByRef MyGr As System.Drawing.Graphics, _
                          ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)
        Dim i As Integer, CR As Double, LTxt As Double

        ' Same fit for the second material curve. The maximum is multiplied by
        ' FireConstants.AMPLILAMBDA before the comparison, so the square box fits the amplified
        ' values.
        MyMaterial.FindMaxMinLambda()
        Dim LMate As Double = Max(MyMaterial.maxT_Lambda, MyMaterial.maxLambda * FireConstants.AMPLILAMBDA)
        Dim ParAff As strucAffichage = GetParametresAffichage(0, 0, LMate, LMate, sWI, sHI)
        For i = 0 To 10
            CR = ParAff.CRed
            LTxt = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
            ParAff = GetParametresAffichage(-2 * LTxt, -2 * LTxt, LMate + 4 * LTxt, LMate + 4 * LTxt, sWI, sHI)
        Next i
        MyMaterial.DrawLambda(MyGr, ParAff, indSelected)

    End Sub

    Public Sub DrawRho(ByVal MyMaterial As cls_ProtectionMaterial, ByRef MyGr As System.Drawing.Graphics, _
                       ByVal sWI As Single, ByVal sHI As Single, ByVal indSelected As Integer)
        Dim i As Integer, CR As Double, LTxt As Double

        ' Same fit for the third curve, without amplification. FindMaxMinRho again has to run
        ' before the maxima are read.
        MyMaterial.FindMaxMinRho()
        Dim LMate As Double = Max(MyMaterial.maxT_Rho, MyMaterial.maxRho)
        Dim ParAff As strucAffichage = GetParametresAffichage(0, 0, LMate, LMate, sWI, sHI)
        For i = 0 To 10
            CR = ParAff.CRed
            LTxt = MyGr.MeasureString("A", MyFontCotation).Height / ParAff.CRed
            ParAff = GetParametresAffichage(-2 * LTxt, -2 * LTxt, LMate + 4 * LTxt, LMate + 4 * LTxt, sWI, sHI)
        Next i
        MyMaterial.DrawRho(MyGr, ParAff, indSelected)

    End Sub

#End Region ' Methods

End Module
