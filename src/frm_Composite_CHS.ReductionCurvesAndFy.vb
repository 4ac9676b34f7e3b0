' Draws the yield-strength reduction chart for the steel row selected in grid_Steel, and handles
' the imposed-fy controls and the CHS series list on the form. DrawReductionCurves first gets the
' thickness and value envelope of the whole nuance from ExtraitValeursEnveloppeAciers. It then
' derives a vertical factor kFact and one strucAffichage, which it passes to DrawReductionCurve
' for the selected curve and to DrawEpEtFyCalcul for the section's calculation thickness. The
' event handlers keep MySection.AcierNew, StockFy and the OK button consistent. Each handler ends
' with FillProperties and a redraw of img_Profile.
Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws into an area sWI wide and sHI high on MyGr. It uses sWI / 2 as the horizontal centre
    ''' for the title and the summary text. When no grid cell is selected, nothing is drawn: the
    ''' method only frees its pen, brush and font and restores the unit.
    ''' </summary>
    Public Sub DrawReductionCurves(ByVal MyGr As System.Drawing.Graphics, ByVal sHI As Single, ByVal sWI As Single)

        Dim ExplainText As String
        Dim Variables As String
        Dim VariablesWidth As Single
        Dim MyColor As Color
        Dim MyColor2 As Color
        Dim MyPen As Pen
        Dim MyBrush As SolidBrush
        Dim MyBrushSteel As SolidBrush
        Dim MyFont As Font
        Dim MyFontSteel As Font

        Dim EpMin As Double
        Dim EpMax As Double
        Dim EpPlagesMax As Double
        Dim FyCalcul As Double
        Dim tCalcul As Double

        Dim xBoni As Double
        Dim zBoni As Double

        Dim xMin As Double
        Dim xMax As Double
        Dim zMin As Double
        Dim zMax As Double

        Dim RcParAff As strucAffichage
        Dim CourbeName As String
        Dim i As Integer
        Dim ikFact As Integer
        Dim kFact As Double
        Dim SizeMax As Double

        Dim bSelect As Boolean


        Dim nuance As String
        Dim qualite As String
        Dim norme As String

        Dim Unit As Short
        ' Thickness text and the axis label are built for dimension unit index 2. The caller's
        ' unit is kept in Unit and written back before leaving.
        Unit = indDimensionUnit
        indDimensionUnit = 2

        MyColor = Color.Black
        MyPen = New Pen(MyColor)
        MyBrush = New SolidBrush(MyColor)
        MyFont = New Font(MyFontNormal.Name, 8, FontStyle.Bold)

        '-----------------------------------
        '1. Récupération des caractéristiques du profil
        '-----------------------------------
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                ' Catalogue and welded profiles take the thicker of web and flange to read fy.
                ' Every other profile type uses its single thickness t.
                tCalcul = Math.Max(MySection.Tw, MySection.Tf)
            Case Else
                tCalcul = MySection.t
        End Select
        ' The result of LimiteFy is divided by 1000. The summary line of DrawEpEtFyCalcul prints
        ' it with an MPa suffix, and the vertical line to fy is drawn at kFact times this value.
        FyCalcul = MySection.AcierNew.LimiteFy(tCalcul) / 1000
        ' Compared later with tCalcul: if the profile is thicker than the last tabulated range,
        ' the fy marker is drawn dashed.
        EpPlagesMax = MySection.AcierNew.EpMax


        ' Returning here must restore indDimensionUnit, because the caller's unit was replaced
        ' above. MyFontSteel and MyBrushSteel are not created yet, so they are not disposed.
        If grid_Steel.SelectedCells.Count <= 0 Then
            MyFont.Dispose()
            MyPen.Dispose()
            MyBrush.Dispose()
            indDimensionUnit = Unit
            Exit Sub
        End If

        '-----------------------------------
        '2. Aciers
        '-----------------------------------

        i = grid_Steel.SelectedCells(0).RowIndex
        ' The row comes from the first selected cell, so any cell of a row selects that row's
        ' nuance, qualite, norme and curve name.
        nuance = grid_Steel(col_Steel_Grade.Index, i).Value.ToString
        qualite = grid_Steel(col_Steel_Quality.Index, i).Value.ToString
        norme = grid_Steel(col_Steel_Standard.Index, i).Value.ToString
        CourbeName = grid_Steel(col_Steel_Curve.Index, i).Value.ToString

        ' The envelope covers every qualite, norme and curve of this nuance. DrawProperty chooses
        ' whether SizeMax holds the largest Fu or the largest Fy.
        ExtraitValeursEnveloppeAciers(nuance, DrawProperty, EpMin, EpMax, SizeMax)
        ' Widens the thickness axis so the calculation thickness marker always falls inside the
        ' chart, even past the last tabulated curve.
        EpMax = Math.Max(EpMax, tCalcul)
        ' Scales values so the chart keeps the box's aspect. Example: EpMax 100, SizeMax 500, sHI
        ' 300, sWI 600 gives kFact = 100/500*300/600 = 0.1. zMax then becomes 50, so a 100 by 50
        ' range fills the 600 by 300 box when EpMin is 0.
        kFact = EpMax / SizeMax * sHI / sWI

        '-----------------------------------
        '3. Définition des paramètres d'affichage
        '-----------------------------------
        xMin = EpMin
        xMax = EpMax
        zMin = 0
        zMax = SizeMax * kFact
        ' The first layout only supplies the scale CRed, which turns measured label sizes in
        ' pixels into model units. The layout is rebuilt below with the padded bounds.
        RcParAff = GetParametresAffichage(xMin, zMin, xMax - xMin, zMax - zMin, sWI, sHI)
        Dim VariableName As String
        VariableName = " fy (MPa)"
        Dim VariablesHeight As Single = MyGr.MeasureString(VariableName, MyFont).Height

        ' Because the unit was forced above, this axis label and the thickness values drawn later
        ' use tabLengthUnits(2).
        Variables = "t (" & tabLengthUnits(indDimensionUnit) & ")"
        VariablesWidth = MyGr.MeasureString(Variables, MyFont).Width
        ' Adds headroom for the fy label at the top and room on the right for the t label. It adds
        ' two label heights below zero for the thickness values written under the axis.
        zMax += VariablesHeight / RcParAff.CRed
        xMax += VariablesWidth / RcParAff.CRed
        zMin -= 2 * VariablesHeight / RcParAff.CRed
        RcParAff = GetParametresAffichage(xMin, zMin, xMax - xMin, zMax - zMin, sWI, sHI)

        '-----------------------------------
        '4. Dessin de la convention de signe et des valeurs extremes
        '-----------------------------------
        AddFleche(MyGr, MyPen, 0, 0, xMax, 0, RcParAff, False, True)
        AddFleche(MyGr, MyPen, 0, 0, 0, zMax, RcParAff, False, True)
        AddTexte(MyGr, MyBrush, VariableName, MyFont, 0, zMax, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Middle)
        AddTexte(MyGr, MyBrush, Variables, MyFont, xMax, 0, 0, RcParAff, HorizontalAlignment.Right, VerticalAlignement.Top)


        MyColor = Color.DarkGray
        MyColor2 = Color.DarkOrange

        Dim Grade As strucGrade
        Dim MyQualite As strucQualite
        Dim MyNorme As strucNorme

        ' The same profile-type split as in ExtraitValeursEnveloppeAciers chooses NewSteelBase or
        ' HSSteelBase, so the drawn curve and the envelope come from the same base.
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions

                Grade = NewSteelBase.Grades(nuance)
                MyQualite = Grade.Qualites(qualite)
                MyNorme = MyQualite.Normes(norme)
                ' Only the curve whose key equals the grid's curve name is drawn, in dark orange
                ' with a pen of width 2. Curves with other keys get no call.
                For Each Cat_ReductionCurve In MyNorme.ReductionCurv
                    If CourbeName = Cat_ReductionCurve.Key Then
                        MyColor = MyColor2
                        ikFact = 2
                        bSelect = True
                        DrawReductionCurve(MyGr, RcParAff, kFact, bSelect, Cat_ReductionCurve.Value.EpMax, Cat_ReductionCurve.Value.Plages, MyColor, ikFact)
                    End If
                Next

            Case Else
                Grade = HSSteelBase.Grades(nuance)
                MyQualite = Grade.Qualites(qualite)
                MyNorme = MyQualite.Normes(norme)
                For Each Cat_ReductionCurve In MyNorme.ReductionCurv
                    If CourbeName = Cat_ReductionCurve.Key Then
                        MyColor = MyColor2
                        ikFact = 2
                        bSelect = True
                        DrawReductionCurve(MyGr, RcParAff, kFact, bSelect, Cat_ReductionCurve.Value.EpMax, Cat_ReductionCurve.Value.Plages, MyColor, ikFact)
                    End If
                Next

        End Select
        ' Converts the pixel point at the bottom centre of the box (sWI / 2, sHI) into model
        ' coordinates. The summary text is bottom-aligned there.
        zBoni = yLocal(RcParAff, sHI)
        xBoni = xLocal(RcParAff, sWI / 2)
        DrawEpEtFyCalcul(MyGr, RcParAff, kFact, EpPlagesMax, tCalcul, FyCalcul, xBoni, zBoni, MyFont)

        ExplainText = nuance & " - " & qualite
        MyFontSteel = New Font(MyFontNormal.Name, 8, FontStyle.Bold)
        MyBrushSteel = New SolidBrush(Color.DarkRed)
        Dim textwidth As Single = MyGr.MeasureString(ExplainText, MyFontSteel).Width
        Dim textheight As Single = MyGr.MeasureString(ExplainText, MyFontSteel).Height
        ' The title is drawn straight in pixels, not through RcParAff. It is centred on the box
        ' and sits half a text height below the top edge.
        MyGr.DrawString(ExplainText, MyFontSteel, MyBrushSteel, sWI / 2 - textwidth / 2, 0.5 * textheight)
        MyFont.Dispose()
        MyPen.Dispose()
        MyBrush.Dispose()
        MyFontSteel.Dispose()
        MyBrushSteel.Dispose()
        ' Gives the caller back its dimension unit. Every exit from this method has to do this.
        indDimensionUnit = Unit

    End Sub


    ''' <summary>
    ''' Draws one curve as a step function: plage j holds its Fy from its Ep up to the next plage's
    ''' Ep, and the last plage holds to EpMax. Nothing is drawn when lSelect is False, and Plages
    ''' must hold at least one entry. Example: plages (0, 355) and (16, 345) with EpMax 40 give a
    ''' level at 355 from 0 to 16, a thin black riser at 16, and a level at 345 from 16 to 40.
    ''' </summary>
    Private Sub DrawReductionCurve(ByVal MyGr As System.Drawing.Graphics, ByVal RcParAff As strucAffichage, ByVal kFact As Double, ByVal lSelect As Boolean, _
                                   ByVal EpMax As Double, ByVal Plages As List(Of strucPlage), ByVal MyColor As Color, ByVal iEp As Integer)

        Dim Indice As String
        Dim j As Integer
        Dim iPlages As Integer
        Dim MyPen As Pen
        Dim MyPen2 As Pen

        iPlages = Plages.Count

        MyPen = New Pen(MyColor, iEp)
        MyPen2 = New Pen(Color.Black, 0.75)
        Dim MyBrush As New SolidBrush(MyColor)
        Dim MyBrush2 As New SolidBrush(Color.Black)

        '--------------------------
        '1. dessin des courbes
        '--------------------------
        If lSelect Then
            ' Stops at iPlages - 2 because each step pairs plage j with plage j + 1. The level of
            ' the last plage is drawn after the loop, out to EpMax.
            For j = 0 To iPlages - 2
                ' Every Fy is multiplied by kFact so it matches the vertical scale set up in
                ' DrawReductionCurves.
                AddLigne(MyGr, MyPen, Plages(j).Ep, kFact * Plages(j).Fy, Plages(j + 1).Ep, kFact * Plages(j).Fy, RcParAff)
                AddLigne(MyGr, MyPen2, Plages(j + 1).Ep, kFact * Plages(j).Fy, Plages(j + 1).Ep, kFact * Plages(j + 1).Fy, RcParAff)
            Next
            AddLigne(MyGr, MyPen, Plages(iPlages - 1).Ep, kFact * Plages(iPlages - 1).Fy, EpMax, kFact * Plages(iPlages - 1).Fy, RcParAff)

            For j = 0 To (iPlages - 1)
                ' Thin black guide lines rise from the thickness axis at each range start and at
                ' EpMax.
                AddLigne(MyGr, MyPen2, Plages(j).Ep, 0, Plages(j).Ep, kFact * Plages(j).Fy, RcParAff)
            Next
            AddLigne(MyGr, MyPen2, EpMax, 0, EpMax, kFact * Plages(iPlages - 1).Fy, RcParAff)
        End If

        '--------------------------
        '3. Affichage des valeurs
        '--------------------------
        If lSelect Then
            For j = 0 To (iPlages - 2)
                ' The label prints the unscaled Fy rounded to whole numbers, while its position
                ' uses the scaled height. In the example above, "355" is centred at t = 8 and
                ' "345" at t = 28.
                Indice = Format(Plages(j).Fy, "0")
                AddTexte(MyGr, MyBrush, Indice, MyFontCotation, (Plages(j).Ep + Plages(j + 1).Ep) / 2, kFact * Plages(j).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)

            Next
            Indice = Format(Plages(iPlages - 1).Fy, "0")
            AddTexte(MyGr, MyBrush, Indice, MyFontCotation, (EpMax + Plages(iPlages - 1).Ep) / 2, kFact * Plages(iPlages - 1).Fy, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)

            For j = 0 To (iPlages - 1)
                ' Thickness values are written without a unit suffix, in the unit the caller
                ' forced, bottom-aligned on the axis.
                Indice = GetStringInUnit(Plages(j).Ep, Enum_TypeOfVariable.Dimension, False)
                AddTexte(MyGr, MyBrush2, Indice, MyFontCotation, Plages(j).Ep, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
            Next
            Indice = GetStringInUnit(EpMax, Enum_TypeOfVariable.Dimension, False)
            AddTexte(MyGr, MyBrush2, Indice, MyFontCotation, EpMax, 0, 0, RcParAff, HorizontalAlignment.Left, VerticalAlignement.Bottom)
        End If
        MyPen.Dispose()
        MyPen2.Dispose()
        MyBrush.Dispose()
        MyBrush2.Dispose()

    End Sub

    ''' <summary>
    ''' Marks the calculation thickness EpProf with a vertical line up to kFact * FyCalcul and
    ''' writes the summary text at (xBoni, zBoni). When IsGreater finds EpProf beyond EpPlagesMax,
    ''' the line is dashed. A dashed horizontal at FyCalcul then joins EpPlagesMax to EpProf,
    ''' showing that fy is carried past the last tabulated range.
    ''' </summary>
    Private Sub DrawEpEtFyCalcul(ByVal MyGr As System.Drawing.Graphics, ByVal RcParAff As strucAffichage, ByVal kFact As Double, ByVal EpPlagesMax As Double, _
                                 ByVal EpProf As Double, ByVal FyCalcul As Double, ByVal xBoni As Double, ByVal zBoni As Double, ByVal MyFont As Font)

        Dim MyPen As Pen
        Dim MyPen2 As Pen
        Dim MyColor As Color
        Dim Indice As String

        MyColor = Color.DarkOrchid
        MyPen = New Pen(MyColor, 2)
        MyPen2 = New Pen(MyColor, 2)
        Dim MyBrush As New SolidBrush(MyColor)

        If IsGreater(EpProf, EpPlagesMax) Then
            MyPen2.DashStyle = Drawing2D.DashStyle.Dash
        End If

        '-- Epaisseur de calcul
        Indice = GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, False)
        AddTexte(MyGr, MyBrush, Indice, MyFont, EpProf, 0, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, MyPen2, EpProf, 0, EpProf, kFact * FyCalcul, RcParAff)
        If IsGreater(EpProf, EpPlagesMax) Then
            AddLigne(MyGr, MyPen2, EpPlagesMax, kFact * FyCalcul, EpProf, kFact * FyCalcul, RcParAff)
        End If

        '-- fy de calcul
        Indice = "t = " & GetStringInUnit(EpProf, Enum_TypeOfVariable.Dimension, True) & "   -  fy = " & Format(FyCalcul, "0") & " MPa"
        AddTexte(MyGr, MyBrush, Indice, MyFont, xBoni, zBoni, 0, RcParAff, HorizontalAlignment.Center, VerticalAlignement.Bottom)
        MyPen.Dispose()
        MyPen2.Dispose()
        MyBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the smallest first Ep, the largest EpMax and the largest Fu or Fy over every
    ''' qualite, norme and curve of Nuance. The axes therefore depend only on the nuance, not on the
    ''' row chosen. When no curve is found, all three outputs stay 0. A Variable other than Fu or Fy
    ''' leaves VMax at 0. Each curve's Plages must have a first entry.
    ''' </summary>
    Private Sub ExtraitValeursEnveloppeAciers(ByVal Nuance As String, ByVal Variable As EnuDrawProperty, ByRef EpMin As Double, ByRef EpMax As Double, ByRef VMax As Double)

        EpMin = 0
        EpMax = 0
        VMax = 0
        Dim bEpMinSet As Boolean = False

        Dim Grade As strucGrade

        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                Grade = NewSteelBase.Grades(Nuance)
                For Each Qualite In Grade.Qualites

                    For Each Norme In Qualite.Value.Normes

                        For Each Cat_ReductionCurve In Norme.Value.ReductionCurv
                            ' The first curve sets EpMin. Every other curve's first Ep can then
                            ' only lower it.
                            If Not bEpMinSet Then
                                EpMin = Cat_ReductionCurve.Value.Plages(0).Ep
                                bEpMinSet = True
                            Else
                                EpMin = Math.Min(EpMin, Cat_ReductionCurve.Value.Plages(0).Ep)
                            End If
                            ' EpMax starts at 0, so with thicknesses above zero the result is the
                            ' largest curve end.
                            EpMax = Math.Max(EpMax, Cat_ReductionCurve.Value.EpMax)
                            For Each Plage In Cat_ReductionCurve.Value.Plages
                                Select Case Variable
                                    Case EnuDrawProperty.Fu
                                        VMax = Math.Max(VMax, Plage.Fu)
                                    Case EnuDrawProperty.Fy
                                        VMax = Math.Max(VMax, Plage.Fy)
                                End Select
                            Next
                        Next
                    Next
                Next
            Case Else
                Grade = HSSteelBase.Grades(Nuance)
                For Each Qualite In Grade.Qualites

                    For Each Norme In Qualite.Value.Normes

                        For Each Cat_ReductionCurve In Norme.Value.ReductionCurv
                            If Not bEpMinSet Then
                                EpMin = Cat_ReductionCurve.Value.Plages(0).Ep
                                bEpMinSet = True
                            Else
                                EpMin = Math.Min(EpMin, Cat_ReductionCurve.Value.Plages(0).Ep)
                            End If
                            EpMax = Math.Max(EpMax, Cat_ReductionCurve.Value.EpMax)
                            For Each Plage In Cat_ReductionCurve.Value.Plages
                                Select Case Variable
                                    Case EnuDrawProperty.Fu
                                        VMax = Math.Max(VMax, Plage.Fu)
                                    Case EnuDrawProperty.Fy
                                        VMax = Math.Max(VMax, Plage.Fy)
                                End Select
                            Next
                        Next
                    Next
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Ignored while lBuild is set. Otherwise it stores the checkbox state in AcierNew.lUser. While
    ''' fy is imposed, the steel grid and the chart are hidden. OK then needs a selected profile of
    ''' the current type, plus either an imposed fy or a selected steel row.
    ''' </summary>
    Private Sub chk_FyImposed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_FyImposed.CheckedChanged
        If lBuild Then Exit Sub
        MySection.AcierNew.lUser = chk_FyImposed.Checked
        If MySection.AcierNew.lUser Then
            ' Puts back the last valid typed value. When this changes the text, TextChanged fires,
            ' and txt_fy_TextChanged checks it again and stores it in FyImpose.
            txt_fy.Text = StockFy
        End If

        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue
                grid_Steel.Visible = chk_FyImposed.Checked = False AndAlso lst_Rolled_Profiles.SelectedItems.Count > 0
                img_ReductionCurve.Visible = chk_FyImposed.Checked = False AndAlso grid_Steel.SelectedRows.Count > 0 _
                                                   AndAlso lst_Rolled_Profiles.SelectedItems.Count > 0
                btn_OK.Enabled = lst_Rolled_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))

            Case enu_TypeOfProfile.Welded_Catalogue
                grid_Steel.Visible = chk_FyImposed.Checked = False AndAlso lst_PRSCatalogue_Profile.SelectedItems.Count > 0
                img_ReductionCurve.Visible = chk_FyImposed.Checked = False AndAlso grid_Steel.SelectedRows.Count > 0 _
                                                   AndAlso lst_PRSCatalogue_Profile.SelectedItems.Count > 0
                btn_OK.Enabled = lst_PRSCatalogue_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))

            Case enu_TypeOfProfile.Welded_Dimensions
                grid_Steel.Visible = chk_FyImposed.Checked = False AndAlso lst_PRSDimensions_Profiles.SelectedItems.Count > 0
                img_ReductionCurve.Visible = chk_FyImposed.Checked = False AndAlso grid_Steel.SelectedRows.Count > 0 _
                                                   AndAlso lst_PRSDimensions_Profiles.SelectedItems.Count > 0
                btn_OK.Enabled = lst_PRSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))

            Case enu_TypeOfProfile.CHS_Catalogue
                grid_Steel.Visible = chk_FyImposed.Checked = False AndAlso lst_CHS_Profile.SelectedItems.Count > 0
                img_ReductionCurve.Visible = chk_FyImposed.Checked = False AndAlso grid_Steel.SelectedRows.Count > 0 _
                                                   AndAlso lst_CHS_Profile.SelectedItems.Count > 0
                ' A catalogue tube of class 4 or above keeps OK disabled whatever the fy source
                ' is.
                If MySection.Classe_CHS() < 4 Then
                    btn_OK.Enabled = lst_CHS_Profile.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))
                Else
                    btn_OK.Enabled = False
                End If

            Case enu_TypeOfProfile.CHS_Dimensions
                grid_Steel.Visible = chk_FyImposed.Checked = False AndAlso lst_CHSDimensions_Profiles.SelectedItems.Count > 0
                img_ReductionCurve.Visible = chk_FyImposed.Checked = False AndAlso grid_Steel.SelectedRows.Count > 0 _
                                                   AndAlso lst_CHSDimensions_Profiles.SelectedItems.Count > 0
                btn_OK.Enabled = lst_CHSDimensions_Profiles.SelectedItems.Count > 0 AndAlso (MySection.AcierNew.lUser OrElse (grid_Steel.SelectedRows.Count > 0))

        End Select

        ' The fy entry box, its label and its unit are shown only while fy is imposed.
        rtxt_fy.Visible = chk_FyImposed.Checked
        txt_fy.Visible = chk_FyImposed.Checked
        lbl_fy_Unit.Visible = chk_FyImposed.Checked

        FillProperties()
        img_Profile.Invalidate()
    End Sub

    ''' <summary>
    ''' Clears the error colour, the error provider message and the Tag first, so a valid entry
    ''' removes an earlier error. A nonzero result from ValideSaisieTextBox means the text failed
    ''' the number check or the FYMIN to FYMAX bounds. The box is then marked with Tag "ERROR" and
    ''' OK is disabled.
    ''' </summary>
    Private Sub txt_fy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_fy.TextChanged

        If lBuild Then Exit Sub
        Dim bErrorFounded As Boolean
        Dim myDouble As Double
        sender.ForeColor = ColorOK
        err_Calculation.SetError(sender, String.Empty)
        sender.Tag = String.Empty

        If ValideSaisieTextBox(sender.Text, True, True, Limits.FYMIN, True, True, Limits.FYMAX, False, myDouble) <> 0 Then
            sender.ForeColor = ColorError
            sender.Tag = "ERROR"
            GestionErreurTextBox(sender, err_Calculation, Limits.FYMIN, True, True, Limits.FYMAX, True, True, 1, bErrorFounded, "fy", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, " MPa")
            btn_OK.Enabled = False
        Else
            ' Keeping the value in StockFy lets chk_FyImposed_CheckedChanged restore it when the
            ' box is checked again.
            StockFy = myDouble
            MySection.AcierNew.FyImpose = myDouble
            ' The tube class is checked only after FyImpose holds the new value. A class 4 result
            ' disables OK and shows the warning of that tube type.
            If MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue AndAlso MySection.Classe_CHS() = 4 Then
                btn_OK.Enabled = False
                lbl_CHS_Class4.Visible = True
            ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions AndAlso MySection.Classe_CHS() = 4 Then
                btn_OK.Enabled = False
                lbl_CHSDimensions_Class4.Visible = True
            Else
                ' Clears both class 4 warnings, since neither tube type is class 4 here. OK still
                ' needs a profile in the list of the profile's type, as in chk_FyImposed_CheckedChanged.
                Select Case MySection.TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue
                        btn_OK.Enabled = lst_Rolled_Profiles.SelectedItems.Count > 0
                    Case enu_TypeOfProfile.Welded_Catalogue
                        btn_OK.Enabled = lst_PRSCatalogue_Profile.SelectedItems.Count > 0
                    Case enu_TypeOfProfile.Welded_Dimensions
                        btn_OK.Enabled = lst_PRSDimensions_Profiles.SelectedItems.Count > 0
                    Case enu_TypeOfProfile.CHS_Catalogue
                        btn_OK.Enabled = lst_CHS_Profile.SelectedItems.Count > 0
                    Case enu_TypeOfProfile.CHS_Dimensions
                        btn_OK.Enabled = lst_CHSDimensions_Profiles.SelectedItems.Count > 0
                    Case Else
                        btn_OK.Enabled = True
                End Select
                lbl_CHS_Class4.Visible = False
                lbl_CHSDimensions_Class4.Visible = False
            End If
        End If

        FillProperties()
        img_Profile.Invalidate()

    End Sub

    ''' <summary>
    ''' Opens a mail link through StartWithSystem. Any exception is caught and dropped, so a click
    ''' never raises an error.
    ''' </summary>
    Private Sub lnk_tecom_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_tecom.LinkClicked
        Try
            StartWithSystem("mailto:helpdesk@vendor.example")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the last non-blank character of the series name: "C", in either case, gives
    ''' str_ColdFormed and anything else gives str_HotFinished. Example: "ABC " trims to "ABC",
    ''' whose last character is "C". An empty or blank name makes Substring throw.
    ''' </summary>
    Private Sub Update_CHS_HotRolled(ByVal SerieName As String)
        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_CHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_CHS_HotRolled.Text = str_HotFinished
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the profile list for the chosen series. Profiles are listed when lSoftCompatible is
    ''' set, or all of them when OptionsDataBase.lSoftLimited is False. The first profile is then
    ''' selected when there is one.
    ''' </summary>
    Private Sub lst_CHS_Serie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_CHS_Serie.SelectedIndexChanged
        If lst_CHS_Serie.SelectedItems.Count > 0 Then
            Dim MySerie As strucGamme
            lst_CHS_Profile.Items.Clear()
            MySerie = MyCatalogueCHS.Series(lst_CHS_Serie.SelectedItems(0))
            For Each MySectionComponent In MySerie.Profiles
                If MySectionComponent.Value.lSoftCompatible OrElse OptionsDataBase.lSoftLimited = False Then
                    lst_CHS_Profile.Items.Add(MySectionComponent.Value.Etiquette)
                End If
            Next
            ' Gamme is set before Update_CHS_HotRolled, which reads the label text from it.
            MySection.Gamme = lst_CHS_Serie.SelectedItems(0)
            If lst_CHS_Profile.Items.Count > 0 Then
                lst_CHS_Profile.SelectedIndex = 0
            End If
            Update_CHS_HotRolled(MySection.Gamme)

        End If
    End Sub

End Class
