' Draws a step chart of yield strength against thickness for the steel row selected in grid_Steel,
' and updates the steel controls when the imposed-fy checkbox changes. DrawReductionCurves sizes
' the chart from the envelope that ExtraitValeursEnveloppeAciers builds over every curve of the
' grade. It then draws the axes, the selected curve through DrawReductionCurve, and the section's
' own thickness and fy through DrawEpEtFyCalcul. Rolled and welded profiles read NewSteelBase and
' all other profile types read HSSteelBase; both drawing routines make the same choice. The shared
' field indDimensionUnit is set to 2 while drawing and is restored on both exit paths.
Imports System.Math
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports Elnevik_LTBN_A3C
Imports Elnevik_Analys2D_A3C

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

#Region "Sous_programme_Courbes_de_réduction"
#End Region 'Sous_programme_Courbes_de_réduction

#Region "Declarations_des_sous_procedures"
#End Region 'Declarations_des_sous_procedures

#Region "Sous_programme_Courbes_de_réduction"

    ''' <summary>
    ''' sHI and sWI are the pixel height and width of the target surface. Plotted heights are kFact
    ''' times fy, so fy values and thicknesses share one world box whose proportions match those
    ''' pixels.
    ''' </summary>
    Public Sub DrawReductionCurves(MyGr As Graphics, sHI As Single, sWI As Single)
        Dim lAjout As Boolean
        Dim VMax As Double
        Dim EpMax As Double, EpMin As Double
        Dim EnvEpMax As Double, EnvEpMin As Double, EnvVMax As Double
        Dim XMin As Double, XMax As Double, ZMin As Double, ZMax As Double
        Dim xBoni As Double, zBoni As Double
        Dim kFact As Double
        Dim iref As Integer
        Dim Color1 As Color, Color2 As Color
        Dim BrushColorDimension As SolidBrush, PenDimension As Pen
        Dim ColorInFuturSolidBrush As Color
        Dim FontDimension As Font
        Dim MyTexte As String
        Dim NomGrade As String, NomQualiy As String, NomNorme As String
        Dim ParaAffich As strucAffichage
        Dim txtwidth As Single
        Dim txtHeight As Single
        ' Keeps the caller's unit index so it can be put back before either exit.
        Dim indDimensionUnit_Root As Short = indDimensionUnit

        ' Forces unit index 2 for the axis label and every GetStringInUnit call made during
        ' drawing.
        indDimensionUnit = 2

        Color2 = Color.Black
        PenDimension = New Pen(Color2)
        BrushColorDimension = New SolidBrush(Color2)
        FontDimension = New Font(MyFontNormal.Name, 8, FontStyle.Bold)

        ' EpMin is the section thickness that fy is looked up for. Rolled and welded profiles take
        ' the larger of Tw and Tf; the other types use t.
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                EpMin = Max(MySection.Tw, MySection.Tf)
            Case Else
                EpMin = MySection.t
        End Select
        ' The fy returned for that thickness is divided by 1000 and later printed with an MPa
        ' label.
        VMax = MySection.AcierNew.LimiteFy(EpMin) / 1000
        ' The steel's upper thickness. DrawEpEtFyCalcul compares the section thickness against it
        ' to decide whether to dash the marker.
        EpMax = MySection.AcierNew.EpMax


        ' This check runs after MySection has already been read. With no selected cell, nothing is
        ' drawn, but the GDI objects are released and the unit index is restored.
        If grid_Steel.SelectedCells.Count <= 0 Then
            FontDimension.Dispose()
            PenDimension.Dispose()
            BrushColorDimension.Dispose()
            indDimensionUnit = indDimensionUnit_Root
            Exit Sub
        End If
        ' Only the row of the first selected cell is used.
        iref = grid_Steel.SelectedCells(0).RowIndex

        NomGrade = grid_Steel.Item(col_Steel_Grade.Index, iref).Value.ToString
        NomQualiy = grid_Steel.Item(col_Steel_Quality.Index, iref).Value.ToString
        NomNorme = grid_Steel.Item(col_Steel_Standard.Index, iref).Value.ToString
        Dim NomCourbe As String = grid_Steel.Item(col_Steel_Curve.Index, iref).Value.ToString
        ' The envelope covers every quality, standard and curve of the grade, not just the
        ' selected curve. Because of this, the axes keep the same extent whichever curve is
        ' picked. DrawProperty selects whether Fy or Fu sets the vertical maximum.
        ExtraitValeursEnveloppeAciers(NomGrade, DrawProperty, EnvEpMin, EnvEpMax, EnvVMax)

        ' Widens the x range so the section's own thickness marker stays inside the chart even
        ' when it exceeds every curve.
        EnvEpMax = Max(EnvEpMax, EpMin)
        ' Example: EnvEpMax 100, EnvVMax 400, sHI 300, sWI 600 gives kFact 0.125 and ZMax 50. A
        ' 100 by 50 world box then matches the 600 by 300 pixel box.
        kFact = EnvEpMax / EnvVMax * sHI / sWI
        XMin = EnvEpMin
        XMax = EnvEpMax
        ZMin = 0
        ZMax = EnvVMax * kFact
        ' This first call only supplies CRed, which the next lines treat as pixels per world unit
        ' to turn text sizes into margins.
        ParaAffich = GetParametresAffichage(XMin, ZMin, XMax - XMin, ZMax - ZMin, sWI, sHI)


        Dim FyTexte As String = " fy (MPa)"
        Dim TexteHeight As Single = MyGr.MeasureString(FyTexte, FontDimension).Height
        Dim EpTexte As String = "t" & " (" & tabLengthUnits(indDimensionUnit) & ")"
        txtwidth = MyGr.MeasureString(EpTexte, FontDimension).Width


        ' Adds one text height above for the fy label and the width of the t label on the right.
        ' Two text heights go below the x axis for the thickness labels and the summary line.
        ZMax = ZMax + TexteHeight / ParaAffich.CRed
        XMax = XMax + txtwidth / ParaAffich.CRed
        ZMin = ZMin - 2 * TexteHeight / ParaAffich.CRed

        '
        'axes X et Y
        '

        ParaAffich = GetParametresAffichage(XMin, ZMin, XMax - XMin, ZMax - ZMin, sWI, sHI)
        ' Uses the parameters recomputed with the margins. Both arrows start at the world origin.
        AddFleche(MyGr, PenDimension, 0, 0, XMax, 0, ParaAffich, False, True)
        AddFleche(MyGr, PenDimension, 0, 0, 0, ZMax, ParaAffich, False, True)
        ' The fy label sits at the tip of the vertical arrow and the thickness label under the tip
        ' of the horizontal arrow.
        AddTexte(MyGr, BrushColorDimension, FyTexte, FontDimension, 0, ZMax, 0, ParaAffich, HorizontalAlignment.Left, VerticalAlignement.Middle)
        AddTexte(MyGr, BrushColorDimension, EpTexte, FontDimension, XMax, 0, 0, ParaAffich, HorizontalAlignment.Right, VerticalAlignement.Top)
        '


        Color1 = Color.DarkGray

        Color2 = Color.DarkOrange
        ' Only a curve whose key equals the curve name in the selected row is drawn. It is drawn
        ' in dark orange with a pen width of 2, and iref is reused here as that width. The same
        ' loop is repeated against HSSteelBase for the other profile types.
        If MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
            With NewSteelBase.Grades(NomGrade)
                With .Qualites(NomQualiy)
                    With .Normes(NomNorme)
                        For Each kvariable As KeyValuePair(Of String, strucReduction) In .ReductionCurv
                            If NomCourbe = kvariable.Key Then
                                ColorInFuturSolidBrush = Color2
                                iref = 2
                                lAjout = True
                                DrawReductionCurve(MyGr, ParaAffich, kFact, lAjout, kvariable.Value.EpMax, kvariable.Value.Plages, ColorInFuturSolidBrush, iref)
                            End If

                        Next kvariable
                    End With

                End With
            End With
        Else
            With HSSteelBase.Grades(NomGrade)
                With .Qualites(NomQualiy)
                    With .Normes(NomNorme)
                        For Each kvariable As KeyValuePair(Of String, strucReduction) In .ReductionCurv
                            If NomCourbe = kvariable.Key Then
                                ColorInFuturSolidBrush = Color2
                                iref = 2
                                lAjout = True
                                DrawReductionCurve(MyGr, ParaAffich, kFact, lAjout, kvariable.Value.EpMax, kvariable.Value.Plages, ColorInFuturSolidBrush, iref)
                            End If

                        Next kvariable
                    End With

                End With
            End With
        End If

        'Description des caractéristiques Ep et valeur minimale de fy pour la section calculée.
        zBoni = yLocal(ParaAffich, sHI)
        ' zBoni is the world height of the bottom pixel edge and xBoni the world position of the
        ' horizontal centre; together they anchor the summary line.
        xBoni = xLocal(ParaAffich, sWI / 2)

        ' Passes the steel's maximum thickness, the section thickness and its fy so the section
        ' marker can be drawn over the curve.
        Call DrawEpEtFyCalcul(MyGr, ParaAffich, kFact, EpMax, EpMin, VMax, xBoni, zBoni, FontDimension)

        MyTexte = NomGrade & " - " & NomQualiy
        Dim FontTitle As Font = New Font(MyFontNormal.Name, 8, FontStyle.Bold)
        Dim SolidBrustTitle As SolidBrush = New SolidBrush(Color.DarkRed)
        txtwidth = MyGr.MeasureString(MyTexte, FontTitle).Width
        txtHeight = MyGr.MeasureString(MyTexte, FontTitle).Height
        ' The title is placed directly in pixel coordinates, centred horizontally and half a text
        ' height below the top edge.
        MyGr.DrawString(MyTexte, FontTitle, SolidBrustTitle, sWI / 2 - txtwidth / 2, 0.5 * txtHeight)

        ' Releases every GDI object created here and restores the caller's unit index.
        FontDimension.Dispose()
        PenDimension.Dispose()
        BrushColorDimension.Dispose()
        FontTitle.Dispose()
        SolidBrustTitle.Dispose()
        indDimensionUnit = indDimensionUnit_Root
    End Sub

    ''' <summary>
    ''' Each entry i of Plages holds Plages(i).Fy from its own Ep up to the next entry's Ep, and the
    ''' last entry holds up to EpMax. Plages must contain at least one entry and be in ascending Ep
    ''' order. Example: entries (0,355), (16,345), (40,335) with EpMax 63 give steps 0 to 16 at 355,
    ''' 16 to 40 at 345 and 40 to 63 at 335.
    ''' </summary>
    Private Sub DrawReductionCurve(MyGr As Graphics, RcParAff As strucAffichage, kFact As Double, _
                                   lSelect As Boolean, EpMax As Double, Plages As List(Of strucPlage), _
                                   MyColor As Color, iEp As Integer)
        'A(xA,zA) - B(xB,zB) = ({(X-xA)/(xB-xA)}={(Z-zA)/(zB-zA))
        Dim i As Integer, j As Integer, k As Integer
        Dim nb As Integer = Plages.Count
        Dim MyPen As Pen, MyPen2 As Pen
        Dim MyTexte As String

        ' The curve pen width comes from iEp, and the risers use a thin black pen.
        MyPen = New Pen(MyColor, iEp)
        MyPen2 = New Pen(Color.Black, 3 / 4)
        Dim MyBrush As New SolidBrush(MyColor)
        Dim MyBrush2 As New SolidBrush(Color.Black)
        '
        'paliers de la courbe
        '
        If lSelect Then
            For i = 0 To nb - 2
                AddLigne(MyGr, MyPen, Plages(i).Ep, kFact * Plages(i).Fy, Plages(i + 1).Ep, kFact * Plages(i).Fy, RcParAff)
                AddLigne(MyGr, MyPen2, Plages(i + 1).Ep, kFact * Plages(i).Fy, Plages(i + 1).Ep, kFact * Plages(i + 1).Fy, RcParAff)
            Next i
            AddLigne(MyGr, MyPen, Plages(nb - 1).Ep, kFact * Plages(nb - 1).Fy, EpMax, kFact * Plages(nb - 1).Fy, RcParAff)
            For i = 0 To nb - 1
                AddLigne(MyGr, MyPen2, Plages(i).Ep, 0, Plages(i).Ep, kFact * Plages(i).Fy, RcParAff)
            Next i
            ' Closes the last step with a drop line at EpMax.
            AddLigne(MyGr, MyPen2, EpMax, 0, EpMax, kFact * Plages(nb - 1).Fy, RcParAff)
        End If

        ' When lSelect is False nothing is drawn, but the pens and brushes are still disposed.
        If lSelect Then
            For j = 0 To nb - 2
                ' The fy value is rounded to a whole number and centred above its step. Heights
                ' are scaled by kFact, but the label shows the unscaled fy.
                MyTexte = Format(Plages(j).Fy, "0")
                AddTexte(MyGr, MyBrush, MyTexte, MyFontCotation, (Plages(j).Ep + Plages(j + 1).Ep) / 2, kFact * Plages(j).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
            Next j
            MyTexte = Format(Plages(nb - 1).Fy, "0")
            ' The last label is centred between the last breakpoint and EpMax.
            AddTexte(MyGr, MyBrush, MyTexte, MyFontCotation, (EpMax + Plages(nb - 1).Ep) / 2, kFact * Plages(nb - 1).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
            ' Thickness labels sit at each breakpoint and at EpMax, in the unit index set by the
            ' caller.
            For k = 0 To nb - 1
                MyTexte = GetStringInUnit(Plages(k).Ep, Enum_TypeOfVariable.Dimension, False)

                AddTexte(MyGr, MyBrush2, MyTexte, MyFontCotation, Plages(k).Ep, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            Next k
            MyTexte = GetStringInUnit(EpMax, Enum_TypeOfVariable.Dimension, False)
            AddTexte(MyGr, MyBrush2, MyTexte, MyFontCotation, EpMax, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)

        End If
        MyBrush.Dispose()
        MyBrush2.Dispose()
        MyPen.Dispose()
        MyPen2.Dispose()


    End Sub

    ''' <summary>
    ''' Marks the section thickness EpProf with a vertical line up to its fy, scaled by kFact. It
    ''' writes the thickness below the axis and a summary line at xBoni, zBoni.
    ''' </summary>
    Private Sub DrawEpEtFyCalcul(MyGr As System.Drawing.Graphics, RcParAff As strucAffichage, kFact As Double, EpPlagesMax As Double, EpProf As Double, FyCalcul As Double, xBoni As Double, zBoni As Double, MyFont As Font)
        Dim MyPen As Pen, t As String, MyPen2 As Pen
        Dim Couleur As Color
        Couleur = Color.DarkOrchid
        Dim MyBrush As New SolidBrush(Couleur)
        MyPen2 = New Pen(Couleur, 2)
        MyPen = New Pen(Couleur, 2)
        ' The marker is dashed when IsGreater reports the section thickness above the steel's
        ' maximum thickness.
        If IsGreater(EpProf, EpPlagesMax) Then
            MyPen.DashStyle = DashStyle.Dash

        End If

        t = GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, False)
        AddTexte(MyGr, MyBrush, t, MyFont, EpProf, 0, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, MyPen, EpProf, 0, EpProf, kFact * FyCalcul, RcParAff)
        ' In that case a horizontal line also joins EpPlagesMax to the marker at fy height,
        ' carrying the last level out to the section.
        If IsGreater(EpProf, EpPlagesMax) Then
            AddLigne(MyGr, MyPen, EpPlagesMax, kFact * FyCalcul, EpProf, kFact * FyCalcul, RcParAff)
        End If
        ' fy is rounded to a whole number and placed in one line together with the thickness.
        t = "t = " & GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, True) & "   -  fy = " & Format(FyCalcul, "0") & " MPa"



        AddTexte(MyGr, MyBrush, t, MyFont, xBoni, zBoni, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Bottom)

        MyPen2.Dispose()
        MyPen.Dispose()
        MyBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Computes the chart envelope over every quality, standard and reduction curve of grade
    ''' Nuance. EpMin is the smallest first-breakpoint thickness and EpMax the largest curve EpMax.
    ''' VMax is the largest Fu or Fy over all entries, depending on Variable. Every curve must have
    ''' at least one entry.
    ''' </summary>
    Private Sub ExtraitValeursEnveloppeAciers(Nuance As String, Variable As EnuDrawProperty, ByRef EpMin As Double, ByRef EpMax As Double, ByRef VMax As Double)
        'kNuance, kNormeLocal, kCourbeLocal
        EpMin = 0
        Dim lPremiereCourbe As Boolean = True
        ' EpMax and VMax start at 0, so a grade with no curves returns 0 for all three values. A
        ' Variable other than Fu or Fy also leaves VMax at 0.
        EpMax = 0
        VMax = 0

        ' Uses the same choice of steel base as DrawReductionCurves, so the envelope comes from
        ' the same data as the drawn curve.
        If MySection.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
            With NewSteelBase.Grades(Nuance)
                For Each kQualite As KeyValuePair(Of String, strucQualite) In .Qualites 'kQualite  Qualites
                    With kQualite.Value
                        For Each kNormeLocal As KeyValuePair(Of String, strucNorme) In .Normes
                            With kNormeLocal.Value
                                For Each kCourbeLocal As KeyValuePair(Of String, strucReduction) In .ReductionCurv
                                    ' lPremiereCourbe means no curve has been seen yet. The first
                                    ' curve sets it, and later curves can only lower it.
                                    If lPremiereCourbe Then
                                        EpMin = kCourbeLocal.Value.Plages(0).Ep
                                        lPremiereCourbe = False
                                    Else
                                        EpMin = Min(EpMin, kCourbeLocal.Value.Plages(0).Ep)
                                    End If

                                    ' The curve's own EpMax, not its last breakpoint, sets the
                                    ' right edge, because the last step runs out to it.
                                    EpMax = Max(EpMax, kCourbeLocal.Value.EpMax)
                                    With kCourbeLocal.Value
                                        For Each kPlage As strucPlage In .Plages
                                            Select Case Variable
                                                Case EnuDrawProperty.Fu
                                                    VMax = Max(VMax, kPlage.Fu)
                                                Case EnuDrawProperty.Fy
                                                    VMax = Max(VMax, kPlage.Fy)
                                            End Select

                                        Next kPlage
                                    End With
                                Next
                            End With
                        Next
                    End With
                Next
            End With

        Else
            ' The same walk over HSSteelBase for all remaining profile types.
            With HSSteelBase.Grades(Nuance)
                For Each kQualite As KeyValuePair(Of String, strucQualite) In .Qualites 'kQualite  Qualites
                    With kQualite.Value
                        For Each kNormeLocal As KeyValuePair(Of String, strucNorme) In .Normes 'kNormeLocal
                            With kNormeLocal.Value
                                For Each kCourbeLocal As KeyValuePair(Of String, strucReduction) In .ReductionCurv
                                    If lPremiereCourbe Then
                                        EpMin = kCourbeLocal.Value.Plages(0).Ep
                                        lPremiereCourbe = False
                                    Else
                                        EpMin = Min(EpMin, kCourbeLocal.Value.Plages(0).Ep)
                                    End If

                                    EpMax = Max(EpMax, kCourbeLocal.Value.EpMax)
                                    With kCourbeLocal.Value
                                        For Each kPlage As strucPlage In .Plages
                                            Select Case Variable
                                                Case EnuDrawProperty.Fu
                                                    VMax = Max(VMax, kPlage.Fu)
                                                Case EnuDrawProperty.Fy
                                                    VMax = Max(VMax, kPlage.Fy)
                                            End Select
                                        Next kPlage
                                    End With
                                Next kCourbeLocal
                            End With
                        Next kNormeLocal
                    End With
                Next kQualite
            End With
        End If

    End Sub

#End Region 'Sous_programme_Courbes_de_réduction

#Region "Click_Events"
    ''' <summary>
    ''' Keeps MySection's imposed-fy flag in step with the checkbox and recomputes which steel
    ''' controls are shown and enabled for the current profile type.
    ''' </summary>
    Private Sub chk_FyImposed_CheckedChanged(ByVal sender As System.Object, e As System.EventArgs) Handles chk_FyImposed.CheckedChanged

        ' Changes are ignored while lBuild is set.
        If lBuild Then
            Exit Sub
        End If

        MySection.AcierNew.lUser = chk_FyImposed.Checked
        ' When fy becomes imposed, the text box is refilled from StockFy.
        If MySection.AcierNew.lUser Then
            txt_fy.Text = StockFy
        End If


        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                ' The pattern repeats for each type. The steel grid shows only when fy is not
                ' imposed and a profile is selected, and the curve image also needs a selected
                ' steel row. OK needs a selected profile plus either an imposed fy or a selected
                ' steel row.
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_Rolled_Profiles.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_Rolled_Profiles.SelectedItems.Count > 0)))
                btn_Add.Enabled = (lst_Rolled_Profiles.SelectedItems.Count > 0)
                btn_OK.Enabled = (lst_Rolled_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.Welded_Catalogue
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_PRSCatalogue_Profile.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_PRSCatalogue_Profile.SelectedItems.Count > 0)))
                btn_Add.Enabled = (lst_PRSCatalogue_Profile.SelectedItems.Count > 0)

                btn_OK.Enabled = (lst_PRSCatalogue_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.Welded_Dimensions
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_PRSDimensions_Profiles.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_PRSDimensions_Profiles.SelectedItems.Count > 0)))
                btn_Add.Enabled = (lst_PRSDimensions_Profiles.SelectedItems.Count > 0)
                btn_OK.Enabled = (lst_PRSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))

            Case enu_TypeOfProfile.CHS_Catalogue
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_CHS_Profile.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_CHS_Profile.SelectedItems.Count > 0)))
                ' For CHS_Catalogue, Add depends on Classe_CHS being below 4 rather than on the
                ' profile selection.
                If MySection.Classe_CHS() < 4 Then
                    btn_Add.Enabled = True
                Else
                    btn_Add.Enabled = False
                End If

                btn_OK.Enabled = (lst_CHS_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.CHS_Dimensions
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_CHSDimensions_Profiles.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_CHSDimensions_Profiles.SelectedItems.Count > 0)))
                btn_Add.Enabled = lst_CHSDimensions_Profiles.SelectedItems.Count > 0

                btn_OK.Enabled = (lst_CHSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            ' SHS_Catalogue and RHS_Catalogue leave btn_Add as it was. Types not listed change
            ' none of these four controls.
            Case enu_TypeOfProfile.SHS_Catalogue
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_SHS_Profile.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_SHS_Profile.SelectedItems.Count > 0)))
                btn_OK.Enabled = (lst_SHS_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.SHS_Dimensions
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_SHSDimensions_Profiles.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_SHSDimensions_Profiles.SelectedItems.Count > 0)))
                btn_Add.Enabled = (lst_SHSDimensions_Profiles.SelectedItems.Count > 0)
                btn_OK.Enabled = (lst_SHSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.RHS_Catalogue
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_RHS_Profile.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_RHS_Profile.SelectedItems.Count > 0)))
                btn_OK.Enabled = (lst_RHS_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))
            Case enu_TypeOfProfile.RHS_Dimensions
                grid_Steel.Visible = (Not (chk_FyImposed.Checked) AndAlso (lst_RHSDimensions_Profiles.SelectedItems.Count > 0))
                img_ReductionCurve.Visible = (Not (chk_FyImposed.Checked) AndAlso (grid_Steel.SelectedRows.Count > 0 AndAlso (lst_RHSDimensions_Profiles.SelectedItems.Count > 0)))
                btn_Add.Enabled = (lst_RHSDimensions_Profiles.SelectedItems.Count > 0)
                btn_OK.Enabled = (lst_RHSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse grid_Steel.SelectedRows.Count > 0))


        End Select

        ' The manual fy entry controls are shown only while fy is imposed.
        rtxt_fy.Visible = chk_FyImposed.Checked
        txt_fy.Visible = chk_FyImposed.Checked
        lbl_fy_Unit.Visible = chk_FyImposed.Checked

        ' Properties are refilled first, then img_Profile is invalidated so it repaints with the
        ' new state.
        FillProperties()
        img_Profile.Invalidate()
    End Sub

#End Region 'Click_Events


End Class
