' Draws, for the steel row selected in grid_Steel, a chart of yield strength fy against thickness
' t, and switches the form between an fy typed by the user and an fy taken from that grid.
' DrawReductionCurves is the entry point: it sizes the axes with ExtraitValeursEnveloppeAciers,
' draws the selected curve's steps with DrawReductionCurve, then marks the section's own thickness
' and fy with DrawEpEtFyCalcul. While drawing it forces indDimensionUnit to 2 and restores it on
' both of its normal exits. The two event handlers share StockFy and AcierNew, update visibility
' and btn_OK, then refresh the properties and the profile picture.
Imports System.Drawing.Drawing2D
Imports Elnevik_Analys2D_A3C.GraphicalTools

Partial Public Class frm_Composite_Profile
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses whether fy or fu sets the vertical extent found by ExtraitValeursEnveloppeAciers.
    ''' </summary>
    Public Enum EnuDrawProperty
        Fy
        Fu
    End Enum

    Public Structure strucAcierLocal
        Public Nuance As String
        Public Qualite As String
        Public Norme As String
        Public Reduc As String
        Public lAvailable As Boolean
    End Structure

#Region "GRAPHIQUES"

    ''' <summary>
    ''' Trace les courbes de réduction de fy
    ''' </summary>
    Public Sub DrawReductionCurves(ByVal MyGr As Graphics, _
                                   ByVal sHI As Single, ByVal sWI As Single)

        Dim s As String
        Dim sEp As String
        Dim cEpCalcul As Double
        Dim cEpMaxTable As Double
        Dim cVMax As Double
        Dim FyCalcAcier As Double
        Dim sngEpPlagesMaxMM As Double
        Dim iQuality As Integer
        Dim TailleTexteHauteur As Single
        Dim TailleTexteLargeur As Single
        Dim dbleRatio As Double
        Dim BrushSize As SolidBrush
        Dim sNuance$, sQualite$, sNorme$
        Dim MyFontSize As Font
        Dim FontX As Double
        Dim MyPen As Pen
        Dim indDimensionUnit_Temp As Short

        ' The unit index is saved because thickness labels and tabLengthUnits(indDimensionUnit)
        ' read it; every return path below restores it, so any new exit must do the same.
        indDimensionUnit_Temp = indDimensionUnit
        indDimensionUnit = 2

        Dim MyColor As Color = Color.Black

        MyPen = New Pen(MyColor)
        BrushSize = New SolidBrush(MyColor)
        MyFontSize = New Font(MyFontNormal.Name, 8, FontStyle.Bold)

        'Calcul des données de base pour tracé des plages de réduction

        sngEpPlagesMaxMM = Math.Max(MyCompositeSection.Section.Tw, MyCompositeSection.Section.Tf)
        ' fy is read at the larger of web and flange thickness, so the chart marks the thicker
        ' plate.
        FyCalcAcier = MyCompositeSection.Section.AcierNew.LimiteFy(sngEpPlagesMaxMM) / 1000
        cEpMaxTable = MyCompositeSection.Section.AcierNew.EpMax

        'Cas sélection d'une ligne ou modification aciers
        If grid_Steel.SelectedCells.Count <= 0 Then
            ' With no selected cell there is no row to read, so the objects created above are
            ' released and the unit restored before leaving.
            MyFontSize.Dispose()
            MyPen.Dispose()
            BrushSize.Dispose()
            indDimensionUnit = indDimensionUnit_Temp
            Exit Sub
        End If

        ' Only the first selected cell's row is used; each of the cells read below must hold a
        ' value, since ToString is called on it directly.
        iQuality = grid_Steel.SelectedCells(0).RowIndex
        sNuance = grid_Steel.Item(col_Steel_Grade.Index, iQuality).Value.ToString
        sQualite = grid_Steel.Item(col_Steel_Quality.Index, iQuality).Value.ToString
        sNorme = grid_Steel.Item(col_Steel_Standard.Index, iQuality).Value.ToString

        Dim MyCourbe As strucAffichage
        Dim sRc As String = grid_Steel.Item(col_Steel_Curve.Index, iQuality).Value.ToString

        '-----Définition du repère et de l'échelle

        ExtraitValeursEnveloppeAciers(sNuance, DrawProperty, FontX, cEpCalcul, cVMax)
        ' Stretching the x range to the section thickness keeps its marker on the chart even when
        ' it lies beyond the tables.
        cEpCalcul = Math.Max(cEpCalcul, sngEpPlagesMaxMM)
        ' dbleRatio converts fy into x units so the chart keeps the picture's aspect: cEpCalcul
        ' 100, cVMax 400, sHI 200, sWI 400 gives 100/400*200/400 = 0.125, so fy 400 plots at y 50.
        ' The same factor goes as kFact to both drawing helpers.
        dbleRatio = cEpCalcul / cVMax * sHI / sWI
        Dim yMin As Double = 0
        Dim yMax As Double = cVMax * dbleRatio
        ' This first layout is only used for CRed, which converts the measured text sizes from
        ' pixels into chart units below.
        MyCourbe = GetParametresAffichage(FontX, yMin, cEpCalcul - FontX, yMax - yMin, sWI, sHI)

        'Largeur minimale repère + courbe + cotation + marge
        s = " fy (MPa)"
        TailleTexteHauteur = MyGr.MeasureString(s, MyFontSize).Height
        sEp = "t (" & tabLengthUnits(indDimensionUnit) & ")"
        TailleTexteLargeur = MyGr.MeasureString(sEp, MyFontSize).Width

        ' Room is added above for the fy label, to the right for the t label and two text heights
        ' below for the thickness values, then the layout is recomputed with the enlarged extents.
        yMax = yMax + TailleTexteHauteur / MyCourbe.CRed
        cEpCalcul = cEpCalcul + TailleTexteLargeur / MyCourbe.CRed
        yMin = yMin - 2 * TailleTexteHauteur / MyCourbe.CRed
        MyCourbe = GetParametresAffichage(FontX, yMin, cEpCalcul - FontX, yMax - yMin, sWI, sHI)

        AddFleche(MyGr, MyPen, 0, 0, cEpCalcul, 0, MyCourbe, False, True)
        AddFleche(MyGr, MyPen, 0, 0, 0, yMax, MyCourbe, False, True)
        AddTexte(MyGr, BrushSize, s, MyFontSize, 0, yMax, 0, MyCourbe, HorizontalAlignment.Left, VerticalAlignement.Middle)
        AddTexte(MyGr, BrushSize, sEp, MyFontSize, cEpCalcul, 0, 0, MyCourbe, HorizontalAlignment.Right, VerticalAlignement.Top)

        '-----Tracé réduction / fy
        Dim MyColor1 As Color = Color.DarkGray
        Dim MyColor2 As Color = Color.DarkOrange


        ' The grade, quality and standard come from the grid's row; only the curve whose key
        ' equals the grid's curve cell is drawn, so a mismatch draws no curve but still draws the
        ' axes.
        Dim MyGrade As strucGrade = NewSteelBase.Grades.Item(sNuance)
        Dim MyQuality As strucQualite = MyGrade.Qualites.Item(sQualite)
        Dim MyNorme As strucNorme = MyQuality.Normes.Item(sNorme)
        Dim Rc As KeyValuePair(Of String, strucReduction)
        For Each Rc In MyNorme.ReductionCurv
            If sRc = Rc.Key Then
                'Style est choisi au pif
                Call DrawReductionCurve(MyGr, MyCourbe, dbleRatio, True, Rc.Value.EpMax, Rc.Value.Plages, MyColor2, 2)
            End If
        Next
        '-----Calcule ligne principale fonction de Ep
        Dim gY1 As Double = yLocal(MyCourbe, sHI)
        ' Converts the pixel point (sWI/2, sHI) into chart coordinates to anchor the t and fy
        ' caption.
        Dim gX1 As Double = xLocal(MyCourbe, sWI / 2)
        ' The table maximum thickness is passed as EpPlagesMax and the section thickness as
        ' EpProf; the order matters for the dashed case in DrawEpEtFyCalcul.
        Call DrawEpEtFyCalcul(MyGr, MyCourbe, dbleRatio, cEpMaxTable, sngEpPlagesMaxMM, FyCalcAcier, gX1, gY1, MyFontSize)

        '-----Indication nuance/qualité en haut au centre du dessin
        s = sNuance & " - " & sQualite
        Dim myFontNuance As Font
        Dim TailleTexteLargeur_s As Single
        Dim TailleTexteHauteur_s As Single
        Dim brush As SolidBrush
        myFontNuance = New Font(MyFontNormal.Name, 8, FontStyle.Bold)
        brush = New SolidBrush(Color.DarkRed)
        TailleTexteLargeur_s = MyGr.MeasureString(s, myFontNuance).Width
        TailleTexteHauteur_s = MyGr.MeasureString(s, myFontNuance).Height
        ' The title is drawn directly in pixels, centred horizontally and half a text height below
        ' the top edge.
        MyGr.DrawString(s, myFontNuance, brush, sWI / 2 - TailleTexteLargeur_s / 2, 0.5 * TailleTexteHauteur_s)

        '-----Dispose
        MyFontSize.Dispose()
        MyPen.Dispose()
        BrushSize.Dispose()
        myFontNuance.Dispose()
        brush.Dispose()
        indDimensionUnit = indDimensionUnit_Temp

    End Sub

    ''' <param name="kFact">Facteur multiplicateur multipliant les fy de la courbe</param>
    Private Sub DrawReductionCurve(ByVal MyGr As Graphics, _
                                   ByVal RcParAff As strucAffichage, ByVal kFact As Double, ByVal lSelect As Boolean, _
                                   ByVal EpMax As Double, ByVal Plages As List(Of strucPlage), _
                                   ByVal MyColor As Color, ByVal iEp As Integer)

        Dim i As Integer, s As String, nPlages As Integer
        Dim MyPen As Pen
        Dim MyPenDetails As Pen

        ' nPlages is the last index, so Plages needs at least one entry; with a single step the
        ' inner loops do nothing and only the outer step from its Ep to EpMax is drawn.
        nPlages = Plages.Count - 1
        MyPen = New System.Drawing.Pen(MyColor, iEp)   'épaisseur conseil 6
        MyPenDetails = New System.Drawing.Pen(Color.Black, 0.75F)
        Dim MyBrush As New SolidBrush(MyColor)
        Dim MyBrushDetails As New SolidBrush(Color.Black)

        ' Dessin en détails
        If lSelect Then
            'Palier intérieurs
            For i = 0 To nPlages - 1
                ' Each step is a thick horizontal line at its fy up to the next Ep, joined by a
                ' thin riser to the next fy. For steps (0, 355), (16, 345) with EpMax 40, this
                ' draws 0–16 at 355, a riser at 16 from 355 to 345, then 16–40 at 345.
                Call AddLigne(MyGr, MyPen, Plages(i).Ep, kFact * Plages(i).Fy, Plages(i + 1).Ep, kFact * Plages(i).Fy, RcParAff)
                Call AddLigne(MyGr, MyPenDetails, Plages(i + 1).Ep, kFact * Plages(i).Fy, Plages(i + 1).Ep, kFact * Plages(i + 1).Fy, RcParAff)
            Next
            'Palier extérieur
            Call AddLigne(MyGr, MyPen, Plages(nPlages).Ep, kFact * Plages(nPlages).Fy, EpMax, kFact * Plages(nPlages).Fy, RcParAff)
            ' Thin verticals from the t axis mark each step's start, and one more marks EpMax.
            For i = 0 To nPlages
                Call AddLigne(MyGr, MyPenDetails, Plages(i).Ep, 0, Plages(i).Ep, kFact * Plages(i).Fy, RcParAff)
            Next
            Call AddLigne(MyGr, MyPenDetails, EpMax, 0, EpMax, kFact * Plages(nPlages).Fy, RcParAff)
        End If

        ' Indication des valeurs de seuils Fy Plages(i).Fy
        If lSelect Then
            For i = 0 To nPlages - 1
                ' Labels show the unscaled Fy but sit at the scaled height, centred over the
                ' middle of each step.
                s = Format(Plages(i).Fy, "0")
                Call AddTexte(MyGr, MyBrush, s, MyFontCotation, (Plages(i).Ep + Plages(i + 1).Ep) / 2, kFact * Plages(i).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
            Next
            s = Format(Plages(nPlages).Fy, "0")
            Call AddTexte(MyGr, MyBrush, s, MyFontCotation, (EpMax + Plages(nPlages).Ep) / 2, kFact * Plages(nPlages).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
            'Indications des épaisseurs de seuils Plages(i).Ep
            For i = 0 To nPlages
                ' Thickness labels follow indDimensionUnit, which DrawReductionCurves forces
                ' during drawing.
                s = GetStringInUnit(Plages(i).Ep, Enum_TypeOfVariable.Dimension, False)
                Call AddTexte(MyGr, MyBrushDetails, s, MyFontCotation, Plages(i).Ep, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            Next
            s = GetStringInUnit(EpMax, Enum_TypeOfVariable.Dimension, False)
            Call AddTexte(MyGr, MyBrushDetails, s, MyFontCotation, EpMax, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
        End If

        MyPen.Dispose()
        MyPenDetails.Dispose()
        MyBrush.Dispose()
        MyBrushDetails.Dispose()

    End Sub

    ''' <summary>
    ''' Tracé de l'épaisseur et de la valeur fy calculée
    ''' </summary>
    Private Sub DrawEpEtFyCalcul(ByVal MyGr As Graphics, ByVal RcParAff As strucAffichage, _
                                 ByVal kFact As Double, ByVal EpPlagesMax As Double, ByVal EpProf As Double, ByVal FyCalcul As Double, _
                                 ByVal xBoni As Double, ByVal zBoni As Double, ByVal MyFont As Font)

        Dim s As String
        Dim MyColor As Color
        Dim MyPen As Pen

        MyColor = Color.DarkOrchid
        MyPen = New Pen(MyColor, 2)
        Dim MyPenViroleFctEp As Pen
        MyPenViroleFctEp = New Pen(MyColor, 2)
        Dim MyBrush As New SolidBrush(MyColor)
        ' When the section is thicker than the table's maximum, its lines are dashed.
        If IsGreater(EpProf, EpPlagesMax) Then
            MyPenViroleFctEp.DashStyle = DashStyle.Dash
        End If

        '-----Cotes des épaisseur cherchée 
        s = GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, False)
        Call AddTexte(MyGr, MyBrush, s, MyFont, EpProf, 0, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        ' A vertical line rises from the section thickness on the t axis to its fy.
        Call AddLigne(MyGr, MyPenViroleFctEp, EpProf, 0, EpProf, kFact * FyCalcul, RcParAff)

        If IsGreater(EpProf, EpPlagesMax) Then
            ' In the dashed case a horizontal line links the table end to the section thickness at
            ' the fy height, showing the value carried beyond the table.
            Call AddLigne(MyGr, MyPenViroleFctEp, EpPlagesMax, kFact * FyCalcul, EpProf, kFact * FyCalcul, RcParAff)
        End If

        '-----Fy limite issus de la sélection : affichage
        s = "t = " & GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, True) & _
            "   -  " & "fy = " & Format(FyCalcul, "0") & " MPa"
        ' The caption repeats thickness with its unit and fy rounded to whole MPa at the point
        ' given by the caller.
        Call AddTexte(MyGr, MyBrush, s, MyFont, xBoni, zBoni, 0, RcParAff, System.Windows.Forms.HorizontalAlignment.Center, VerticalAlignement.Bottom)

        MyPen.Dispose()
        MyPenViroleFctEp.Dispose()
        MyBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Extrait les valeurs pour tracer la Reduc curve : Fy en ordonnee, Epaisseur de plage en abscisse
    ''' </summary>
    Private Sub ExtraitValeursEnveloppeAciers(ByVal Nuance As String, _
                                              ByVal Variable As EnuDrawProperty, _
                                              ByRef EpMin As Double, ByRef EpMax As Double, ByRef VMax As Double)

        ' With no curves for the grade, all three outputs stay 0.
        EpMin = 0
        EpMax = 0
        VMax = 0
        ' Seeding EpMin with 0 and taking Min would pin it at 0 for positive thicknesses, so the
        ' flag lets the first curve supply the starting value.
        Dim bEpMinSet As Boolean = False

        Dim MyPlage As strucPlage
        Dim MyGrd As strucGrade
        Dim Qualite As KeyValuePair(Of String, strucQualite)
        Dim s As KeyValuePair(Of String, strucNorme)
        Dim Rc As KeyValuePair(Of String, strucReduction)

        MyGrd = NewSteelBase.Grades.Item(Nuance)
        For Each Qualite In MyGrd.Qualites
            With Qualite.Value
                For Each s In .Normes
                    With s.Value
                        For Each Rc In .ReductionCurv
                            ' The first curve sets EpMin; later curves can only lower it.
                            If Not bEpMinSet Then
                                ' Only the first step is read, so steps are taken to be listed in
                                ' rising thickness.
                                EpMin = Rc.Value.Plages.Item(0).Ep
                                bEpMinSet = True
                            Else
                                EpMin = Math.Min(EpMin, Rc.Value.Plages.Item(0).Ep)
                            End If
                            EpMax = Math.Max(EpMax, Rc.Value.EpMax)
                            For Each MyPlage In Rc.Value.Plages
                                ' Variable affects only VMax; the thickness range is the same for
                                ' fy and fu.
                                Select Case Variable
                                    Case EnuDrawProperty.Fu : VMax = Math.Max(VMax, MyPlage.Fu)
                                    Case EnuDrawProperty.Fy : VMax = Math.Max(VMax, MyPlage.Fy)
                                End Select
                            Next
                        Next
                    End With
                Next
            End With
        Next

    End Sub
#End Region


    Private Sub chk_FyImposed_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_FyImposed.CheckedChanged

        ' While lBuild is True, checkbox changes made in code leave AcierNew and the controls
        ' untouched.
        If lBuild Then
            Exit Sub
        End If

        MyCompositeSection.Section.AcierNew.lUser = chk_FyImposed.Checked
        If MyCompositeSection.Section.AcierNew.lUser Then
            ' StockFy holds the last accepted entry; setting Text raises txt_fy_TextChanged when
            ' it changes, which revalidates it and writes FyImpose again.
            txt_fy.Text = StockFy
        End If

        ' For welded-dimension profiles a profile must also be chosen in the list before the grid,
        ' the curve picture or OK become available; OK otherwise needs either an imposed fy or a
        ' selected steel row.
        If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions Then
            grid_Steel.Visible = Not chk_FyImposed.Checked AndAlso (lst_PRSDimensions_Profiles.SelectedItems.Count > 0)
            img_ReductionCurve.Visible = Not chk_FyImposed.Checked AndAlso grid_Steel.SelectedRows.Count > 0 AndAlso lst_PRSDimensions_Profiles.SelectedItems.Count > 0
            btn_OK.Enabled = (lst_PRSDimensions_Profiles.SelectedItems.Count > 0) AndAlso (MyCompositeSection.Section.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))
        Else
            grid_Steel.Visible = Not chk_FyImposed.Checked
            img_ReductionCurve.Visible = Not chk_FyImposed.Checked AndAlso grid_Steel.SelectedRows.Count > 0
            btn_OK.Enabled = MyCompositeSection.Section.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0)
        End If

        ' The imposed-fy controls show only while the box is checked, the reverse of the grid.
        rtxt_fy.Visible = chk_FyImposed.Checked
        txt_fy.Visible = chk_FyImposed.Checked
        lbl_fy_Unit.Visible = chk_FyImposed.Checked

        Call FillProperties()
        img_Profile.Invalidate()

    End Sub

    Private Sub txt_fy_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_fy.TextChanged

        Dim aValeur As Double
        Dim lError As Boolean

        ' The error state is cleared first so that a now-valid entry removes an earlier error
        ' display.
        sender.ForeColor = ColorOK
        err_Calculation.SetError(sender, String.Empty)
        sender.Tag = String.Empty

        ' A nonzero result means the text was rejected against Limits.FYMIN and Limits.FYMAX; OK
        ' is then disabled and nothing is stored.
        If ValideSaisieTextBox(sender.Text, True, True, Limits.FYMIN, True, True, Limits.FYMAX, False, aValeur) <> 0 Then
            sender.ForeColor = ColorError
            GestionErreurTextBox(sender, err_Calculation, Limits.FYMIN, True, True, Limits.FYMAX, True, True, 1, lError, "fy", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, " MPa")
            btn_OK.Enabled = False
        Else
            ' Only accepted values reach StockFy and FyImpose.
            StockFy = aValeur
            MyCompositeSection.Section.AcierNew.FyImpose = aValeur
            ' An accepted fy enables OK unless a welded-dimension profile still has nothing
            ' selected in the list.
            btn_OK.Enabled = (MyCompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Welded_Dimensions) OrElse (lst_PRSDimensions_Profiles.SelectedItems.Count > 0)
        End If

        Call FillProperties()
        img_Profile.Invalidate()

    End Sub

    Private Sub lnk_tecom_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_tecom.LinkClicked
        ' Any error from starting the mail link is caught and dropped, so the click never raises.
        Try
            StartWithSystem("mailto:support@profiles-vendor.example")
        Catch ex As Exception

        End Try
    End Sub

End Class
