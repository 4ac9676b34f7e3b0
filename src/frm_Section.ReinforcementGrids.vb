' Handles the reinforcement part of the section form: the bar-diameter and class combos, the layer
' (z) and bar (y) position grids, and the encasement boxes cay and caz. Each accepted entry is
' written into MyCompositeSection, and pic_Section is redrawn. Grid edits work as a pair.
' CellBeginEdit stores the edited row in ind_LayerEdit or ind_BarEdit and clears that cell's
' error. CellEndEdit then limits the value by the neighbouring positions, stores it and writes the
' symmetric row. Lengths are kept in model units and multiplied by kLengthUnits(2) only for
' display and for validation bounds, and the drawing is refreshed only when Check_CompositeTag
' passes.
Imports System.Drawing.Drawing2D
Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form

#Region "DECLARATIONS"
    '-----------------

    '--->Valeurs utiles
    Private Enum Enum_Mots
        Remove
        ErrValue
        ErrNumValue
        ErrLimValue
        ErrIntValue
        ErrSectionMin
        ErrEven
        Exist
        Fulfilled
        InvalidDimension
        InvalidSection
        TrueSection
    End Enum

#End Region

#Region "EVENT PROCEDURES"
    ''' <summary>
    ''' Shared by four combos and dispatched on sender.Name through late binding on Object. A change
    ''' stores the new index in MyCompositeSection, rechecks the diameter rule, and refreshes
    ''' txt_cnom from Cnom in display units with one decimal.
    ''' </summary>
    Private Sub cmb_SelectedIndexChanged _
   (ByVal sender As Object, ByVal e As EventArgs) _
   Handles cmb_TransDiameter.SelectedIndexChanged, _
   cmb_LongDiameter.SelectedIndexChanged, _
   cmb_StructuralClass.SelectedIndexChanged, _
   cmb_ExposureClass.SelectedIndexChanged
        ' While lBuild is True, selection changes are ignored, so nothing is written into
        ' MyCompositeSection and nothing is revalidated.
        If lBuild Then Exit Sub
        '----------------------------------------
        If sender.SelectedIndex > -1 Then
            '--->Affectation de la variable
            '-----------------------------
            Select Case sender.Name
                Case cmb_TransDiameter.Name
                    ' The transverse diameter must be at least a quarter of the longitudinal one.
                    ' For example, with a longitudinal diameter of 20, 0.25·20 = 5, so a
                    ' transverse diameter of 6 passes and 4 is flagged.
                    MyCompositeSection.ind_dTransBars = sender.SelectedIndex
                    '--->Vérification de la cohérence
                    If 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) > TransDiameters(MyCompositeSection.ind_dTransBars) Then
                        ' The error is placed on the combo that was just changed, and the other
                        ' combo's error is cleared, so only one icon shows for the pair.
                        err_Section.SetError(cmb_TransDiameter, "ϕe < 1/4ϕs")
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        lbl_NotAvailableDrawing.Visible = True
                    Else
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        '--->Actualisation
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, _
                                                    MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_LongDiameter.Name
                    ' Same rule as the transverse case, with the error placed on this combo
                    ' instead.
                    MyCompositeSection.ind_dLongBars = sender.SelectedIndex
                    '--->Vérification de la cohérence
                    If 0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) > TransDiameters(MyCompositeSection.ind_dTransBars) Then
                        err_Section.SetError(cmb_LongDiameter, "ϕe < 1/4ϕs")
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        lbl_NotAvailableDrawing.Visible = True
                    Else
                        err_Section.SetError(cmb_LongDiameter, String.Empty)
                        err_Section.SetError(cmb_TransDiameter, String.Empty)
                        '--->Actualisation
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, _
                                                    MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_StructuralClass.Name
                    ' txt_cnom is recomputed only once the exposure class is also chosen, because
                    ' Cnom needs both classes.
                    MyCompositeSection.StructuralClass = sender.SelectedIndex
                    '--->Actualisation
                    If cmb_ExposureClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, _
                                                        MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
                Case cmb_ExposureClass.Name
                    MyCompositeSection.ExposureClass = sender.SelectedIndex
                    '--->Actualisation
                    If cmb_StructuralClass.SelectedIndex > -1 Then
                        txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, _
                                                    MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                    End If
            End Select
            '------------------------------------------------------------------
            If MyCompositeSection.StructuralClass > -1 AndAlso _
                MyCompositeSection.ExposureClass > -1 AndAlso MyCompositeSection.ind_dTransBars > -1 AndAlso _
                MyCompositeSection.ind_dLongBars > -1 AndAlso _
                0.25 * LongDiameters(MyCompositeSection.ind_dLongBars) <= TransDiameters(MyCompositeSection.ind_dTransBars) Then '--->On teste cela mais à son aise
                Check_txt_csy()
                Check_txt_csz()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The model is reset first, then the grid is refilled from the model and the picture is
    ''' repainted. Reversing the order would show the old positions.
    ''' </summary>
    Private Sub btn_UniformiseLayers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_UniformiseLayers.Click
        '--->Initialisation des distances
        MyCompositeSection.InitialiseLayersPosition()
        '--->Remplissage de la variante
        Fill_grid_Layers_Partially()
        '------------>Invalidation du dessin
        pic_Section.Invalidate()
    End Sub

    Private Sub btn_UniformiseBars_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_UniformiseBars.Click
        '--->Initialisation des distances
        MyCompositeSection.InitialiseBarsPosition()
        '--->Remplissage de la variante
        Fill_grid_Bars_Partially()
        '---->Invalidation du dessin
        pic_Section.Invalidate()
    End Sub

    ''' <summary>
    ''' Marks column 0 of the selected row in red when a cell right of it is selected, and resets
    ''' every other row to SystemColors.Control. If column 0 itself is selected, that row's colour
    ''' is left as it was.
    ''' </summary>
    Private Sub grid_LayersPosition_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid_LayersPosition.CellClick
        For i As Integer = 0 To grid_LayersPosition.RowCount - 1
            If grid_LayersPosition.SelectedCells.Count > 0 AndAlso _
             i = grid_LayersPosition.SelectedCells(0).RowIndex Then
                If grid_LayersPosition.SelectedCells(0).ColumnIndex > 0 Then
                    grid_LayersPosition.Item(0, i).Style.BackColor = Color.Red
                End If
            Else
                grid_LayersPosition.Item(0, i).Style.BackColor = SystemColors.Control
            End If
        Next
        ' The picture is repainted only when Check_CompositeTag accepts the current data;
        ' otherwise the not-available label stays visible.
        If Check_CompositeTag() Then  '--->On teste cela clairement
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
        Else
            lbl_NotAvailableDrawing.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting and redraw rule as the layers grid, applied to the bars grid.
    ''' </summary>
    Private Sub grid_BarsPosition_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid_BarsPosition.CellClick
        For i As Integer = 0 To grid_BarsPosition.RowCount - 1
            If grid_BarsPosition.SelectedCells.Count > 0 AndAlso _
             i = grid_BarsPosition.SelectedCells(0).RowIndex Then
                If grid_BarsPosition.SelectedCells(0).ColumnIndex > 0 Then
                    grid_BarsPosition.Item(0, i).Style.BackColor = Color.Red
                End If
            Else
                grid_BarsPosition.Item(0, i).Style.BackColor = SystemColors.Control
            End If
        Next
        If Check_CompositeTag() Then  '--->On teste cela clairement
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
        Else
            lbl_NotAvailableDrawing.Visible = True
        End If
    End Sub

    Private Sub grid_LayersPosition_CellBeginEdit(ByVal sender As Object, ByVal e As _
                                                  DataGridViewCellCancelEventArgs) _
                                                  Handles grid_LayersPosition.CellBeginEdit
        ' The row is stored so that CellEndEdit works on the same row. The error and colour are
        ' always reset on the position column, whatever column is edited.
        ind_LayerEdit = e.RowIndex
        grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).ErrorText = String.Empty
        grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Style.ForeColor = ColorOK
    End Sub

    Private Sub grid_LayersPosition_CellEndEdit(ByVal sender As Object, ByVal e As _
                                                DataGridViewCellEventArgs) _
                                                Handles grid_LayersPosition.CellEndEdit
        Dim Erreur As Integer
        '--->Variables
        Dim Limit_inf As Double = MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)
        Dim zLimSup, zLimInf, zH0 As Double
        '--->Détermination des limites
        zLimInf = MyCompositeSection.z0(ind_LayerEdit - 1) + Limit_inf
        zLimSup = MyCompositeSection.z0(ind_LayerEdit + 1) - Limit_inf
        ' With an even count the two middle layers mirror each other about h/2 (partially encased:
        ' (h - 2·Tf)/2), so each stays half a limit from the middle; with h = 400 and a limit of 36
        ' the lower one is at most 182 and the upper one at least 218.
        If MyCompositeSection.nbLayers Mod 2 = 0 Then
            If ind_LayerEdit = (MyCompositeSection.nbLayers / 2 - 1) Then
                zLimSup = (MyCompositeSection.h - If(MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased, _
                           2 * MyCompositeSection.Section.Tf, 0) - Limit_inf) / 2
            End If
            If ind_LayerEdit = (MyCompositeSection.nbLayers / 2) Then
                zLimInf = (MyCompositeSection.h - If(MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased, _
                           2 * MyCompositeSection.Section.Tf, 0) + Limit_inf) / 2
            End If
        End If
        '-------->Validation
        Erreur = ValideSaisieTextBox(grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Value.ToString, _
                                    True, True, zLimInf * kLengthUnits(2), True, True, zLimSup * kLengthUnits(2), _
                                    False, zH0)
        ' ValideSaisieTextBox returns a nonzero code on rejection and otherwise returns the parsed
        ' value in zH0. The bounds are passed in display units so the message matches what the
        ' user sees.
        If Erreur Then
            '--->Erreur:Comparaison à 0
            ErrorDataGridView(grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit), Erreur, True, True, _
                              zLimInf * kLengthUnits(2), True, True, zLimSup * kLengthUnits(2), _
                              Enum_TypeOfVariable.None, "z" & ind_LayerEdit + 1, Mots(1), Mots(2), Mots(3), Mots(4))
        Else
            ' The display value is converted back to model units. The mirror layer is then set so
            ' that the pattern stays symmetric.
            MyCompositeSection.z0(ind_LayerEdit) = zH0 / kLengthUnits(2)
            If MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased Then
                ' Partially encased layers mirror within h − 2·Tf. With h = 400, Tf = 15 and four
                ' layers, setting row 0 to 50 puts row 3 at 320.
                MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) = _
                                        MyCompositeSection.h - 2 * MyCompositeSection.Section.Tf - MyCompositeSection.z0(ind_LayerEdit)
            ElseIf MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                ' Fully encased layers mirror within h, so with h = 400, a value of 50 in row 0
                ' gives 350 in row 3.
                MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) = _
                                        MyCompositeSection.h - MyCompositeSection.z0(ind_LayerEdit)
            End If
            ' Both the edited cell and its mirror are rewritten with one decimal, so the grid
            ' reflects the stored model values rather than the raw text.
            grid_LayersPosition.Item(col_Position.Index, ind_LayerEdit).Value = Format(MyCompositeSection.z0(ind_LayerEdit) * _
                                                                                        kLengthUnits(2), "0.0")
            grid_LayersPosition.Item(col_Position.Index, MyCompositeSection.nbLayers - 1 - ind_LayerEdit).Value = _
                                    Format(MyCompositeSection.z0(MyCompositeSection.nbLayers - 1 - ind_LayerEdit) * _
                                            kLengthUnits(2), "0.0")
            If Check_CompositeTag() Then  '--->On teste cela clairement sinon effacement
                '------------>Invalidation du dessin
                pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
            Else
                lbl_NotAvailableDrawing.Visible = True
            End If
        End If
    End Sub

    Private Sub grid_BarsPosition_CellBeginEdit(ByVal sender As Object, ByVal e As _
                                                DataGridViewCellCancelEventArgs) _
                                                Handles grid_BarsPosition.CellBeginEdit
        ' Stores the row for CellEndEdit and clears the previous error and colour on the
        ' first-position column.
        ind_BarEdit = e.RowIndex
        grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).ErrorText = String.Empty
        grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Style.ForeColor = ColorOK
    End Sub

    Private Sub grid_BarsPosition_CellEndEdit(ByVal sender As Object, ByVal e As _
                                              DataGridViewCellEventArgs) _
                                              Handles grid_BarsPosition.CellEndEdit
        Dim Erreur As Integer
        '--->Variables
        Dim Limit_inf As Double = MyCompositeSection.DistanceMin2Bars + LongDiameters(MyCompositeSection.ind_dLongBars)
        Dim yLimSup, yLimInf, yH0 As Double
        '--->Détermination des limites
        yLimInf = MyCompositeSection.y0(ind_BarEdit - 1) + Limit_inf
        yLimSup = MyCompositeSection.y0(ind_BarEdit + 1) - Limit_inf
        Select Case MyCompositeSection.ElementType
            Case Enum_ElementTypes.FullyEncased
                If MyCompositeSection.nbBars Mod 2 = 0 Then
                    ' With an even count, the two middle bars mirror about b/2, so each must stay
                    ' half a spacing from the middle.
                    If ind_BarEdit = (MyCompositeSection.nbBars / 2 - 1) Then
                        yLimSup = (MyCompositeSection.b - Limit_inf) / 2
                    End If
                    If ind_BarEdit = (MyCompositeSection.nbBars / 2) Then
                        yLimInf = (MyCompositeSection.b + Limit_inf) / 2
                    End If
                End If
            Case Enum_ElementTypes.PartiallyEncased
                ' In a partially encased section, the two middle bars must clear the web. With Bf
                ' = 300, Tw = 10, a transverse diameter of 8 and a longitudinal diameter of 16,
                ' the lower bar is at most 150 − 5 − 8 − 8 = 129 and the upper bar at least 171.
                ' Because / is floating division, an odd count never matches either test.
                If ind_BarEdit = (MyCompositeSection.nbBars / 2 - 1) Then
                    yLimSup = MyCompositeSection.Section.Bf / 2 - MyCompositeSection.Section.Tw / 2 - TransDiameters(MyCompositeSection.ind_dTransBars) - _
                              LongDiameters(MyCompositeSection.ind_dLongBars) / 2
                End If
                If ind_BarEdit = MyCompositeSection.nbBars / 2 Then
                    yLimInf = MyCompositeSection.Section.Bf / 2 + MyCompositeSection.Section.Tw / 2 + TransDiameters(MyCompositeSection.ind_dTransBars) + _
                              LongDiameters(MyCompositeSection.ind_dLongBars) / 2
                End If
        End Select
        '-------->Validation
        Erreur = ValideSaisieTextBox(grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Value.ToString, _
                                    True, True, yLimInf * kLengthUnits(2), True, True, yLimSup * kLengthUnits(2), _
                                    False, yH0)
        If Erreur Then
            '--->Erreur:Comparaison à 0
            ErrorDataGridView(grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit), Erreur, True, True, _
                              yLimInf * kLengthUnits(2), True, True, yLimSup * kLengthUnits(2), _
                              Enum_TypeOfVariable.None, "y" & ind_BarEdit + 1, Mots(1), Mots(2), Mots(3), Mots(4))
        Else
            MyCompositeSection.y0(ind_BarEdit) = yH0 / kLengthUnits(2)
            ' The mirror bar is always placed at b − y, whatever the element type. For example,
            ' with b = 300, a value of 40 puts the mirror bar at 260.
            MyCompositeSection.y0(MyCompositeSection.nbBars - 1 - ind_BarEdit) = MyCompositeSection.b - yH0 / kLengthUnits(2)
            grid_BarsPosition.Item(col_1st_Position.Index, ind_BarEdit).Value = _
                                           Format(MyCompositeSection.y0(ind_BarEdit) * kLengthUnits(2), "0.0")
            grid_BarsPosition.Item(col_1st_Position.Index, MyCompositeSection.nbBars - 1 - ind_BarEdit).Value = _
                        Format(MyCompositeSection.y0(MyCompositeSection.nbBars - 1 - ind_BarEdit) * _
                               kLengthUnits(2), "0.0")
            ' The picture is repainted only when the data is consistent; otherwise the
            ' not-available label is shown.
            If Check_CompositeTag() Then  '--->On teste cela clairement sinon effacement
                '------------>Invalidation du dessin
                pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
            Else
                lbl_NotAvailableDrawing.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the grid has rows and columns and no position cell carries error
    ''' text. An empty grid counts as invalid.
    ''' </summary>
    Private Function Check_grid_LayersPosition() As Boolean
        Dim lOK As Boolean = True
        If grid_LayersPosition.RowCount > 0 AndAlso grid_LayersPosition.ColumnCount > 0 Then
            For i As Integer = 0 To grid_LayersPosition.RowCount - 1
                If grid_LayersPosition.Item(col_Position.Index, i).ErrorText <> String.Empty Then
                    lOK = False
                    Exit For
                End If
            Next
        Else
            lOK = False
        End If
        Return lOK
    End Function

    ''' <summary>
    ''' Same test as for the layers grid, applied to the first-position column of the bars grid.
    ''' </summary>
    Private Function Check_grid_BarsPosition() As Boolean
        Dim lOK As Boolean = True
        If grid_BarsPosition.RowCount > 0 AndAlso grid_BarsPosition.ColumnCount > 0 Then
            For i As Integer = 0 To grid_BarsPosition.RowCount - 1
                If grid_BarsPosition.Item(col_1st_Position.Index, i).ErrorText <> String.Empty Then
                    lOK = False
                    Exit For
                End If
            Next
        Else
            lOK = False
        End If
        Return lOK
    End Function

    ''' <summary>
    ''' Applies only to fully encased sections. It compares the values already held in
    ''' MyCompositeSection, not the text just typed: cay may not exceed 0.4·bc and caz may not
    ''' exceed 0.3·hc.
    ''' </summary>
    Private Sub txt_ca_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_caz.TextChanged, txt_cay.TextChanged
        If MyCompositeSection.ElementType <> Enum_ElementTypes.FullyEncased OrElse lBuild Then Exit Sub
        '-------------------------------------------------------------
        err_Section.SetError(sender, String.Empty)
        '------->
        Select Case sender.Name
            Case txt_cay.Name
                ' For example, with bc = 500 the limit is 200, so a cay of 210 is flagged. The
                ' message shows bc and the limit in display units.
                If MyCompositeSection.cay > 0.4 * MyCompositeSection.bc Then
                    err_Section.SetError(sender, "cay > 0,4." & Format(MyCompositeSection.bc * kLengthUnits(2), "0.0") & _
                                         " = " & Format(0.4 * MyCompositeSection.bc * kLengthUnits(2), "0.0"))
                End If
            Case txt_caz.Name
                If MyCompositeSection.caz > 0.3 * MyCompositeSection.hc Then
                    err_Section.SetError(sender, "caz > 0,3." & Format(MyCompositeSection.hc * kLengthUnits(2), "0.0") & _
                                         " = " & Format(0.3 * MyCompositeSection.hc * kLengthUnits(2), "0.0"))
                End If
        End Select
    End Sub

#End Region

End Class
