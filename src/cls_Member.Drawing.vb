' Draws one structural member in elevation with GDI+. It sizes the view from the member extents
' and from the widest end-load label, draws the member body for the requested bending axis, then
' adds supports, lateral restraints, dimensions and the loads of the current load case, and on
' request shear and moment diagrams. The view parameters and the force and load scale factors are
' computed first, because every later call converts model coordinates through MyParAff and sizes
' its arrows with those factors. The drawing helpers come from the imported tool modules, and the
' caller gets the final view parameters back through the ByRef MyParAff.
Option Explicit On
Imports System.Drawing.Drawing2D

Imports A3C.Mod_Tools
Imports A3C.Mod_Declarations
Imports A3C.Mod_GraphicalTools
Partial Public Class cls_Member

#Region "Méthodes"

#Region "Graphic"

    ''' <summary>
    ''' Renders the member into MyGr for the sWi by sHi area and rebuilds MyParAff on each call, so
    ''' any view parameters the caller passes in are overwritten. Window decides which annotations
    ''' appear: numbered restraints and their spacing only in Restraints, highlighted loads only in
    ''' Loads, and the overall length dimension in Main or Loads. The Found/Actived index pairs
    ''' choose the pen for dimensions and restraint markers. An index of -1 means no selection.
    ''' </summary>
    Public Sub Draw(ByRef MyGr As System.Drawing.Graphics, _
                ByRef MyParAff As strucAffichage, _
                ByVal sWi As Single, _
                ByVal sHi As Single, _
                ByVal indLoadCaseEnCours As Integer, _
                ByVal lShowDimension As Boolean, _
                ByVal lShowSupport As Boolean, _
                ByVal lShowLoads As Boolean, _
                ByVal lShowRestraints As Boolean, _
                ByVal indCotationSupFound As Integer, _
                ByVal indCotationSupActived As Integer, _
                ByVal indRestraintFound As Integer, _
                ByVal indRestraintActived As Integer, _
                ByVal indCotationFound As Integer, _
                ByVal indCotationActived As Integer, _
                ByVal yReference As Double, _
                 ByVal Window As Enum_Windows, _
                 Optional ByVal indConcentratedEnCours As Integer = -1, _
                 Optional ByVal indDistributedEnCours As Integer = -1, _
                 Optional ByVal lShowShearForce As Boolean = False, _
                 Optional ByVal lShowMoment As Boolean = False, _
                 Optional ByVal lLeftMomentSelected As Boolean = False, _
                 Optional ByVal lRightMomentSelected As Boolean = False, _
                 Optional ByVal lAxialForceSelected As Boolean = False, _
                 Optional ByVal lSurfaceLoadSelected As Boolean = False, _
                 Optional ByVal str_Top As String = "", _
                 Optional ByVal str_Bottom As String = "", Optional ByVal ViewAxis As Enum_BendingAxis = Enum_BendingAxis.yy)

        ' Vue demandée suivant yy (axe principal), ou suivant zz. Une barre acier fléchie suivant zz
        ' garde ses charges dans les listes principales.
        Dim lMainBendingAxis As Boolean = (ViewAxis <> Enum_BendingAxis.zz) OrElse (ElementType = Enum_ElementTypes.Steel AndAlso BendingAxis = Enum_BendingAxis.zz)

        ' CoeffCotationHauteurCharge is a pixel width that becomes the side margin. yRefLoads is
        ' the offset of the load dimensions. All of these stay 0 when there is no valid load case.
        Dim htSection, th, tmp, ft, CoeffCotationHauteurCharge, yref, yRefLoads, x, y As Double
        Dim xMin, xMax, yMin, yMax As Single
        Dim d As Single

        ' MyBrushContour is created here and disposed at the end. textBrush and restraintBrush are
        ' disposed inside the blocks that create them.
        Dim MyBrush, MyBrushContour As Brush
        Dim textBrush, restraintBrush As SolidBrush

        Dim ptS As New PointF(0, 0)
        ' The gradient runs diagonally from the origin to (sWi, sWi), from light gray to the
        ' member colour. It fills the member body and the flanges.
        MyBrushContour = New LinearGradientBrush(ptS, New PointF(sWi, sWi), Color.LightGray, Mod_Declarations.ColorMember)

        ' d is the pixel height of one line of dimension text. Dividing it by MyParAff.CRed gives
        ' the same height in drawing units, and every later offset below is a multiple of it.
        d = MyGr.MeasureString("X", Mod_Declarations.MyFontCotation).Height
        ' CoefForce and CoefDist stay 0 unless a nonzero load is found. Arrows then get no length
        ' and yRefLoads reduces to one text height below yReference.
        Dim LoadContributionMax, MaxCharge, CoefForce, CoefDist As Double
        Dim txt As String

        CoeffCotationHauteurCharge = 0

        ' The envelope extents are widened by one section height above and on both ends. The end
        ' moments and the section depth then fit inside the view that GetParametresAffichage fits
        ' to the area.
        ValeursEnveloppes(xMin, xMax, yMin, yMax, False)

        htSection = Section.Ht
        yMax += htSection
        xMin -= htSection
        xMax += htSection
        MyParAff = GetParametresAffichage(xMin, yMin, xMax - xMin, yMax - yMin, sWi, sHi)
        ' The diagrams drawn below the member (see DrawDiagrams) take 9 text heights: the view is raised by half of them.
        If lShowMoment OrElse lShowShearForce Then MyParAff.vOri -= 4.5 * d

        'charge max
        If LoadCases.Count > 0 Then
            ' Both guards are needed because -1 marks "no load case". Any other out-of-range index
            ' leaves the margin and the scale factors at 0.
            If indLoadCaseEnCours > -1 Then
                If LoadCases.Count > indLoadCaseEnCours Then

                    'determine la force axiale
                    txt = GetStringInUnit(LoadCases(indLoadCaseEnCours).AxialForce, Enum_TypeOfVariable.Force, False)
                    ' Each candidate label is measured in the dimension font: the signed axial
                    ' force (so a minus sign adds width) and the absolute end moments in both
                    ' axes. The widest one becomes the horizontal margin.
                    tmp = MyGr.MeasureString(txt, Mod_Declarations.MyFontCotation).Width
                    txt = GetStringInUnit(Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(0)), Enum_TypeOfVariable.Force, False)
                    ft = MyGr.MeasureString(txt, Mod_Declarations.MyFontCotation).Width
                    CoeffCotationHauteurCharge = Math.Max(tmp, ft)

                    'determine la force axiale et le moment maximum
                    txt = GetStringInUnit(Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(1)), Enum_TypeOfVariable.Force, False)
                    ft = MyGr.MeasureString(txt, Mod_Declarations.MyFontCotation).Width
                    CoeffCotationHauteurCharge = Math.Max(CoeffCotationHauteurCharge, ft)


                    txt = GetStringInUnit(Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(0)), Enum_TypeOfVariable.Force, False)
                    tmp = MyGr.MeasureString(txt, Mod_Declarations.MyFontCotation).Width
                    txt = GetStringInUnit(Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(1)), Enum_TypeOfVariable.Force, False)
                    ft = MyGr.MeasureString(txt, Mod_Declarations.MyFontCotation).Width

                    CoeffCotationHauteurCharge = Math.Max(CoeffCotationHauteurCharge, Math.Max(tmp, ft))

                    ' The search starts from the axial force and then runs over the concentrated
                    ' loads of both axes. One force scale is therefore shared by the yy and zz
                    ' views, and switching axes does not rescale the arrows.
                    LoadContributionMax = Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce)
                    'recherche la force max
                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1
                        If LoadContributionMax < Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).F) Then LoadContributionMax = Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).F)
                    Next
                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1
                        If LoadContributionMax < Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).F) Then LoadContributionMax = Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).F)
                    Next

                    If LoadContributionMax > 0 Then
                        ' The tallest arrow is given 4/5 of the smaller of 1.5 section heights and
                        ' a quarter of the free view height. Example: Ht = 0.3, sHi/CRed = 3 and a
                        ' largest force of 10. Then min(0.45, 0.675) = 0.45, CoefForce = 0.45 / 10
                        ' × 0.8 = 0.036, and the largest arrow is 0.36 long. CRed here is the
                        ' value before the margin adjustment below.
                        CoefForce = Math.Min(Section.Ht * 1.5, (sHi / MyParAff.CRed - Section.Ht) / 4) / LoadContributionMax * 4 / 5
                    End If

                    ' The search starts from the uniform loads of both axes for this member, taken
                    ' from the load case's default indexer and from UniformLoad_zz. It then runs
                    ' over both ends of every distributed load in both axes, so CoefDist is also
                    ' shared between the views.
                    MaxCharge = Math.Max(Math.Abs(LoadCases(indLoadCaseEnCours)(Me)), Math.Abs(LoadCases(indLoadCaseEnCours).UniformLoad_zz(Me)))

                    'recherche la charge max
                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1
                        If MaxCharge < Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q1) Then MaxCharge = Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q1)
                        If MaxCharge < Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q2) Then MaxCharge = Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q2)
                    Next

                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1
                        If MaxCharge < Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q1) Then MaxCharge = Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q1)
                        If MaxCharge < Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q2) Then MaxCharge = Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q2)
                    Next

                    If MaxCharge > 0 Then
                        ' Same sizing rule as CoefForce, applied to the largest distributed load
                        ' intensity.
                        CoefDist = Math.Min(Section.Ht * 1.5, (sHi / MyParAff.CRed - Section.Ht) / 4) / MaxCharge * 4 / 5
                    End If
                End If
            End If
        End If


        ' The origin moves right by the label width. The scale then shrinks so that a label-width
        ' margin also fits at the far end. Example: CRed = 100, a margin of 50 px and a length of
        ' 5 give 100 / (1 + 0.5 × 2 / 5) = 83.3. The length comes from
        ' tabMembers(indMemberEnCours), not from Me.
        MyParAff.uOri += CoeffCotationHauteurCharge
        MyParAff.CRed /= (1 + ((CoeffCotationHauteurCharge / MyParAff.CRed) * 2 / tabMembers(indMemberEnCours).Length))

        ' Steel is drawn according to its own bending axis whatever the view. For other types, a
        ' view on the main axis draws the member as flexed: flanges for yy and the zz outline for
        ' zz. A view on the other axis swaps the two outlines, so the member is seen from the
        ' side.
        If ElementType = Enum_ElementTypes.Steel Then
            If Me.BendingAxis <> Enum_BendingAxis.zz Then
                DrawMemberWithoutFlanges(MyGr, MyBrushContour, MyParAff, yReference)
                DrawFlanges(MyGr, MyBrushContour, MyParAff, yReference)
            Else
                DrawMemberZZ(MyGr, MyBrushContour, MyParAff, yReference)
            End If
        Else
            If lMainBendingAxis Then
                If Me.BendingAxis <> Enum_BendingAxis.zz Then
                    DrawMemberWithoutFlanges(MyGr, MyBrushContour, MyParAff, yReference)
                    DrawFlanges(MyGr, MyBrushContour, MyParAff, yReference)
                Else
                    DrawMemberZZ(MyGr, MyBrushContour, MyParAff, yReference)
                End If
            Else
                If Me.BendingAxis <> Enum_BendingAxis.zz Then
                    DrawMemberZZ(MyGr, MyBrushContour, MyParAff, yReference)
                Else
                    DrawMemberWithoutFlanges(MyGr, MyBrushContour, MyParAff, yReference)
                    DrawFlanges(MyGr, MyBrushContour, MyParAff, yReference)
                End If
            End If
        End If

        ' The support symbols span the full member length from 0 to Length and are sized by the
        ' section height.
        If lShowSupport Then
            DrawSupport(MyGr, ColorSupport, 0, Length, yReference, Section.Ht, TypeOfSupport, MyParAff)
        End If

        ' Vertical members shown outside the main window get the top and bottom labels in upper
        ' case. The labels are rotated -90 degrees and placed half a section height beyond each
        ' end.
        If Me.Orientation = Enum_Orientation.Vertical Then
            If Window <> Enum_Windows.Main Then
                textBrush = New SolidBrush(Color.Blue)
                AddTexte(MyGr, textBrush, str_Bottom.ToUpper, MyFontCotation, -htSection / 2, yReference + Section.Ht, -90, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
                AddTexte(MyGr, textBrush, str_Top.ToUpper, MyFontCotation, Length + htSection / 2, yReference + Section.Ht, -90, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)
                textBrush.Dispose()
            End If
        End If

        ' yref lies one text height below the member, in drawing units after the margin rescale.
        ' All restraint spacing and overall length dimensions hang from it.
        yref = yReference - d / MyParAff.CRed

        If lShowRestraints Then
            restraintBrush = New System.Drawing.SolidBrush(Color.Red)
            With LateralRestraints
                ' A continuous restraint is shown as red flanges for yy bending. For zz it is a
                ' band one flange thick, centred at mid-height.
                If .IsContinue Then
                    If Me.BendingAxis <> Enum_BendingAxis.zz Then
                        DrawFlanges(MyGr, restraintBrush, MyParAff, yReference)
                    Else
                        Using restraintPen As New Pen(Color.Black)
                            AddRectanglePlein(MyGr, restraintBrush, restraintPen, 0, yReference + Section.Ht / 2 + Section.Tf / 2, Length, yReference + Section.Ht / 2 - Section.Tf / 2, MyParAff, True, True)
                        End Using

                    End If
                Else
                    ' y is the mid-height of the member, where the numbered restraint boxes are
                    ' centred.
                    y = yReference + Section.Ht / 2
                    ' Each restraint gets a dot at both flanges for yy bending, or a single dot at
                    ' mid-height for zz.
                    For idxSect As Integer = 0 To .nbRestraints - 1
                        If Me.BendingAxis <> Enum_BendingAxis.zz Then
                            AddCerclePlein(MyGr, restraintBrush, .xSections(idxSect).x, yReference + Section.Tf / 2, Section.Tf, MyParAff, True)
                            AddCerclePlein(MyGr, restraintBrush, .xSections(idxSect).x, yReference + Section.Ht - Section.Tf / 2, Section.Tf, MyParAff, True)
                        Else
                            AddCerclePlein(MyGr, restraintBrush, .xSections(idxSect).x, yReference + Section.Ht / 2, Section.Tf, MyParAff, True)
                        End If

                        ' Only interior restraints are numbered and dimensioned, and each one is
                        ' dimensioned back to its predecessor. Example: with 4 restraints, indices
                        ' 1 and 2 draw spans 0–1 and 1–2. The closing span 2–3 is added after the
                        ' loop. With only 2 restraints, nothing is drawn here.
                        If idxSect > 0 AndAlso idxSect < .nbRestraints - 1 Then
                            If Window = Enum_Windows.Restraints Then
                                x = .xSections(idxSect).x
                                AddLigne(MyGr, MyPenContour, x, yReference + Section.Tf, x, yReference + Section.Ht - Section.Tf, MyParAff)


                                ' The active restraint's box takes the window colour and the
                                ' others are yellow. This box sits behind the index number drawn
                                ' next.
                                If indRestraintActived = idxSect Then
                                    Mod_GraphicalTools.AddRectanglePlein(MyGr, SystemColors.Window, x - d / MyParAff.CRed / 2, y - d / MyParAff.CRed / 2, x + d / MyParAff.CRed / 2, y + d / MyParAff.CRed / 2, MyParAff, True)

                                Else
                                    Mod_GraphicalTools.AddRectanglePlein(MyGr, Color.Yellow, x - d / MyParAff.CRed / 2, y - d / MyParAff.CRed / 2, x + d / MyParAff.CRed / 2, y + d / MyParAff.CRed / 2, MyParAff, True)

                                End If

                                AddTexte(MyGr, Brushes.Black, idxSect, MyFontNormal, x, y, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Middle)
                                ' The hovered span uses the active pen, unless it is also the
                                ' active one. In that case it falls back to the inactive pen.
                                If indCotationFound = idxSect AndAlso indCotationActived <> idxSect Then
                                    AddCotation(MyGr, MyPenActiveDimension, MyPenBrushActiveDimension, MyParAff, .xSections(idxSect - 1).x, .xSections(idxSect).x, yref, yref, -1.5 * d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
                                ElseIf .nbRestraints > 2 Then
                                    AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, .xSections(idxSect - 1).x, .xSections(idxSect).x, yref, yref, -1.5 * d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
                                End If
                            End If
                        End If
                    Next

                    If Window = Enum_Windows.Restraints Then
                        If .nbRestraints > 2 Then
                            ' The loop stops before the last index, so the span between the last
                            ' two restraints is drawn separately here.
                            AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, .xSections(.nbRestraints - 2).x, .xSections(.nbRestraints - 1).x, yref, yref, -1.5 * d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
                        End If
                    End If

                    If Window = Enum_Windows.Restraints Then
                        ' For the active restraint, its distance from the member start is
                        ' dimensioned above the member top. The active pen is used when
                        ' indCotationSupFound is set.
                        If indRestraintActived > -1 Then
                            If indCotationSupFound > -1 Then
                                AddCotation(MyGr, MyPenActiveDimension, MyPenBrushActiveDimension, MyParAff, 0, .xSections(indRestraintActived).x, yReference + Section.Ht, yReference + Section.Ht, +d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
                            Else
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, .xSections(indRestraintActived).x, yReference + Section.Ht, yReference + Section.Ht, +d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
                            End If
                        End If
                    End If
                End If
            End With
            If Window = Enum_Windows.Restraints Then
                ' The overall length goes 1.5 text heights below the spacing dimensions so that
                ' the two rows do not overlap.
                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, Length, yref - 1.5 * d / MyParAff.CRed, yref - 1.5 * d / MyParAff.CRed, -1.5 * d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
            End If
            restraintBrush.Dispose()
        End If
        If lShowDimension Then
            If Window = Enum_Windows.Main OrElse Window = Enum_Windows.Loads Then
                ' In the Restraints window the overall length is already drawn above, so here it
                ' is limited to Main and Loads.
                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, Length, yref, yref, -1.5 * d / MyParAff.CRed, False, enu_DirectionCotation.Horizontal)
            End If
        End If

        ' The tallest scaled arrow, force or distributed, sets the offset for the position
        ' dimensions of the selected load, less one text height.
        yRefLoads = yReference + Math.Max(CoefForce * LoadContributionMax, CoefDist * MaxCharge) - d / MyParAff.CRed
        ' th, one sixth of the section height, is passed to every arrow helper below.
        th = htSection / 6

        MyBrush = New SolidBrush(Color.Black)

        ' Main-axis loads use the primary lists. Arrows start at the member top (yReference + Ht).
        ' Zero entries are skipped, and the sign only sets the arrow direction, while the length
        ' is |F| × CoefForce.
        If lShowLoads Then
            If lMainBendingAxis Then
                If LoadCases.Count > 0 Then
                    If indLoadCaseEnCours > -1 Then
                        If LoadCases.Count > indLoadCaseEnCours Then

                            For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count - 1

                                If Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).F) > 0 Then
                                    AddFlecheForce(MyGr, MyParAff, CoefForce, LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).x, yReference + Section.Ht, th, Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).F) * CoefForce, 0, Color.Black, False, True, LoadCases(indLoadCaseEnCours).ConcentratedLoads(idxSect).F > 0, Enum_TypeOfVariable.Force)
                                End If
                            Next
                            ' Distributed loads keep their signs after scaling, so an interval
                            ' that changes sign is passed as is. A load is drawn when either end
                            ' is nonzero.
                            For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).DistributedLoads.Count - 1
                                If Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q1) > 0 OrElse Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q2) > 0 Then
                                    AddDistributedFleche(MyGr, MyParAff, CoefDist, th, LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).x1, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).x2, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q1 * CoefDist, LoadCases(indLoadCaseEnCours).DistributedLoads(idxSect).q2 * CoefDist, 0, Length, Color.Black, False)
                                End If
                            Next
                            ' SurfaceLoad only decides whether the uniform band is drawn. Its
                            ' height comes from the member's uniform load in the default indexer,
                            ' and it is drawn in green across the whole length.
                            If Math.Abs(LoadCases(indLoadCaseEnCours).SurfaceLoad) > 0 Then
                                AddDistributedFleche(MyGr, MyParAff, CoefDist, th, 0, yReference + Section.Ht, Length, yReference + Section.Ht, LoadCases(indLoadCaseEnCours)(Me) * CoefDist, LoadCases(indLoadCaseEnCours)(Me) * CoefDist, 0, Length, Color.Green, lSurfaceLoadSelected)
                            End If

                            ' The selected concentrated load is dimensioned from both ends. Its
                            ' arrow is then redrawn highlighted on top of the plain one drawn by
                            ' the loop above.
                            If Window = Enum_Windows.Loads AndAlso indConcentratedEnCours > -1 AndAlso LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count > indConcentratedEnCours AndAlso Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).F) > 0 Then
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x, Length, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                AddFlecheForce(MyGr, MyParAff, CoefForce, LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).x, yReference + Section.Ht, th, Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).F) * CoefForce, 0, Color.Black, True, True, LoadCases(indLoadCaseEnCours).ConcentratedLoads(indConcentratedEnCours).F > 0, Enum_TypeOfVariable.Force)
                            End If

                            ' For the selected distributed load, three dimensions (start, extent
                            ' and remainder to Length) appear only when lShowDimension is set. The
                            ' highlighted redraw happens in either case.
                            If Window = Enum_Windows.Loads AndAlso indDistributedEnCours > -1 AndAlso LoadCases(indLoadCaseEnCours).DistributedLoads.Count > indDistributedEnCours Then
                                If (Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1) > 0 OrElse Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2) > 0) Then
                                    If lShowDimension Then
                                        AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                        AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                        AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2, Length, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                    End If
                                    AddDistributedFleche(MyGr, MyParAff, CoefDist, th, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x1, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).x2, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q1 * CoefDist, LoadCases(indLoadCaseEnCours).DistributedLoads(indDistributedEnCours).q2 * CoefDist, 0, Length, Color.Black, True)
                                End If
                            End If

                            ' Both end moments are drawn at mid-height with radius htSection/1.5.
                            ' The Boolean after the position picks the left or the right end, and
                            ' the sign sets the rotation direction.
                            If Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(0)) > 0 Then
                                AddFlecheMoment(MyGr, MyParAff, Length, yReference + Section.Ht / 2, True, LoadCases(indLoadCaseEnCours).EndMoments(0) > 0, lLeftMomentSelected, htSection / 1.5, Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(0)))
                            End If
                            If Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(1)) > 0 Then
                                AddFlecheMoment(MyGr, MyParAff, Length, yReference + Section.Ht / 2, False, LoadCases(indLoadCaseEnCours).EndMoments(1) > 0, lRightMomentSelected, htSection / 1.5, Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments(1)))
                            End If
                            ' The axial arrow always appears at the right end. A simply supported
                            ' member also gets the opposite arrow at the left end.
                            If Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) > 0 Then
                                If Me.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                                    AddFlecheForce(MyGr, MyParAff, CoefForce, 0, yReference + Section.Ht / 2, th, Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) * CoefForce, -Math.PI / 2, Color.Black, lAxialForceSelected, True, LoadCases(indLoadCaseEnCours).AxialForce > 0, Enum_TypeOfVariable.Force)
                                End If
                                AddFlecheForce(MyGr, MyParAff, CoefForce, Length, yReference + Section.Ht / 2, th, Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) * CoefForce, Math.PI / 2, Color.Black, lAxialForceSelected, True, LoadCases(indLoadCaseEnCours).AxialForce > 0, Enum_TypeOfVariable.Force)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' This zz view mirrors the main-axis block, using the _zz lists and UniformLoad_zz. The
        ' selection indices from the caller index the _zz lists here. The axial force is shared
        ' between the axes.
        If lShowLoads AndAlso Not lMainBendingAxis Then
            If indLoadCaseEnCours > -1 Then
                If LoadCases.Count > indLoadCaseEnCours Then

                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count - 1
                        If Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).F) > 0 Then
                            AddFlecheForce(MyGr, MyParAff, CoefForce, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).x, yReference + Section.Ht, th, Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).F) * CoefForce, 0, Color.Black, False, True, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(idxSect).F > 0, Enum_TypeOfVariable.Force)
                        End If
                    Next
                    For idxSect As Integer = 0 To LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count - 1
                        If Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q1) > 0 OrElse Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q2) > 0 Then
                            AddDistributedFleche(MyGr, MyParAff, CoefDist, th, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).x1, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).x2, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q1 * CoefDist, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(idxSect).q2 * CoefDist, 0, Length, Color.Black, False)
                        End If
                    Next
                    If Math.Abs(LoadCases(indLoadCaseEnCours).SurfaceLoad) > 0 Then
                        AddDistributedFleche(MyGr, MyParAff, CoefDist, th, 0, yReference + Section.Ht, Length, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).UniformLoad_zz(Me) * CoefDist, LoadCases(indLoadCaseEnCours).UniformLoad_zz(Me) * CoefDist, 0, Length, Color.Green, lSurfaceLoadSelected)
                    End If

                    If Window = Enum_Windows.Loads AndAlso indConcentratedEnCours > -1 AndAlso LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count > indConcentratedEnCours AndAlso Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).F) > 0 Then
                        AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                        AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x, Length, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                        AddFlecheForce(MyGr, MyParAff, CoefForce, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).x, yReference + Section.Ht, th, Math.Abs(LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).F) * CoefForce, 0, Color.Black, True, True, LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz(indConcentratedEnCours).F > 0, Enum_TypeOfVariable.Force)
                    End If

                    If Window = Enum_Windows.Loads AndAlso indDistributedEnCours > -1 AndAlso LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count > indDistributedEnCours Then
                        If (Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1) > 0 OrElse Math.Abs(LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2) > 0) Then
                            If lShowDimension Then
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, 0, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                                AddCotation(MyGr, MyPenInactiveDimension, MyPenBrushInactiveDimension, MyParAff, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2, Length, yReference + Section.Ht + d / MyParAff.CRed / 2, yReference + Section.Ht + d / MyParAff.CRed / 2, yRefLoads, False, enu_DirectionCotation.Horizontal)
                            End If
                            AddDistributedFleche(MyGr, MyParAff, CoefDist, th, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x1, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).x2, yReference + Section.Ht, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q1 * CoefDist, LoadCases(indLoadCaseEnCours).DistributedLoads_zz(indDistributedEnCours).q2 * CoefDist, 0, Length, Color.Black, True)
                        End If
                    End If

                    ' End moments in the zz view come from EndMoments_zz. The left and right
                    ' selection flags are the same as in the main view.
                    If Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(0)) > 0 Then
                        AddFlecheMoment(MyGr, MyParAff, Length, yReference + Section.Ht / 2, True, LoadCases(indLoadCaseEnCours).EndMoments_zz(0) > 0, lLeftMomentSelected, htSection / 1.5, Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(0)))
                    End If
                    If Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(1)) > 0 Then
                        AddFlecheMoment(MyGr, MyParAff, Length, yReference + Section.Ht / 2, False, LoadCases(indLoadCaseEnCours).EndMoments_zz(1) > 0, lRightMomentSelected, htSection / 1.5, Math.Abs(LoadCases(indLoadCaseEnCours).EndMoments_zz(1)))
                    End If
                    If Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) > 0 Then
                        If Me.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            AddFlecheForce(MyGr, MyParAff, CoefForce, 0, yReference + Section.Ht / 2, th, Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) * CoefForce, -Math.PI / 2, Color.Black, lAxialForceSelected, True, LoadCases(indLoadCaseEnCours).AxialForce > 0, Enum_TypeOfVariable.Force)
                        End If
                        AddFlecheForce(MyGr, MyParAff, CoefForce, Length, yReference + Section.Ht / 2, th, Math.Abs(LoadCases(indLoadCaseEnCours).AxialForce) * CoefForce, +Math.PI / 2, Color.Black, lAxialForceSelected, True, LoadCases(indLoadCaseEnCours).AxialForce > 0, Enum_TypeOfVariable.Force)
                    End If
                End If
            End If
        End If

        ' Diagrams are computed on demand before drawing. The section definition is refreshed,
        ' then the internal forces for the viewed axis are computed. A biaxial member viewed on zz
        ' with more than two restraint sections is analysed as a beam that continues over its
        ' restraints. Otherwise the simple zz forces are used.
        If lShowMoment OrElse lShowShearForce Then
            If Window = Enum_Windows.Loads OrElse Window = Enum_Windows.Main Then
                LoadCases(indLoadCaseEnCours).SectionsDefinition(Me)
                If lMainBendingAxis Then
                    LoadCases(indLoadCaseEnCours).InternalForces(Me)
                ElseIf BendingAxis = Enum_BendingAxis.BiAxial AndAlso LateralRestraints.xSections.Count > 2 Then
                    ' As the loads window and the check do: the continuous beam over the restraints
                    Mod_Analyse2D.ElasticAnalysis2D_zz(Me, Section, LoadCases(indLoadCaseEnCours), My.Forms.frm_MAIN.txt_TagAnalyse2D)
                Else
                    LoadCases(indLoadCaseEnCours).InternalForces_zz(Me)
                End If

                ' The diagrams sit 6.5 text heights below the member and are 2.5 text heights
                ' high. They fall inside the space opened by raising the view by 4.5 text heights
                ' at the start.
                LoadCases(indLoadCaseEnCours).DrawDiagrams(MyGr, MyParAff, yReference - 6.5 * d / MyParAff.CRed, 2.5 * d / MyParAff.CRed, lShowShearForce, lShowMoment, lMainBendingAxis)
            End If
        End If

        ' The brushes created at the top are released here.
        MyBrushContour.Dispose()
        MyBrush.Dispose()
    End Sub

#End Region

#End Region

#Region "Propriétés"
#End Region
End Class
