' Edits and catalogues welded sections defined by their plate dimensions, and fills the bar and
' layer grids and material choices of the composite section. Each dimension box is validated on
' every keystroke against bounds taken from the other dimensions of MyCompositeSection.Section,
' and a valid entry is written straight into that shared section. A box's Tag is the error marker:
' "ERROR" while its entry is rejected, empty once accepted. The Leave, Enter and Escape handlers
' read that marker before rewriting the boxes from the stored section. The Add button copies the
' edited section into MyCataloguePRSDimensions and the list box, and selecting a list entry loads
' it back as the current section.
Option Explicit On
Option Infer Off

Imports System.Math
Imports A3C.Mod_Tools
Imports A3C.Mod_Declarations

Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks each bound through ValideSaisieTextBox, which reports failure with a nonzero result.
    ''' Bounds are worked out in the section's own units and multiplied by kLengthUnits(mm) to match
    ''' the mm text. A rejected entry is left out of the section, so later checks still use the last
    ''' accepted values.
    ''' </summary>
    Private Sub txt_PRSDimensions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Tw.TextChanged, txt_PRSDimensions_Tf.TextChanged, txt_PRSDimensions_Bf.TextChanged, txt_PRSDimensions_Hw.TextChanged, txt_PRSDimensions_Rc.TextChanged

        '-- on vient de modifier les dimensions de la section "PRS"
        '   on vérifie les valeurs saisies, on affiche un éventuel message d'erreur
        '   ------------------------------------------------------------------------

        Dim Valide_PRSSection As Boolean = True     '-- le profil est défini par ses dimensions
        ' Receives the parsed entry in mm from ValideSaisieTextBox; it is only used when the entry
        ' was accepted.
        Dim NouvelleValeur As Double                '-- nouvelle valeur

        ' The boxes are told apart by control name, read late-bound from sender.
        Select Case sender.Name
            Case txt_PRSDimensions_Hw.Name
                ' The web height must leave room for the two welds, 2·Rc·√2. With Rc = 0.010 the
                ' lower bound is 0.0283 before unit scaling. It is capped by Limits.MAXHT.
                If ValideSaisieTextBox(sender.Text, True, False, 2 * (MyCompositeSection.Section.Rc * Sqrt(2)) * kLengthUnits(Enum_LengthUnits.mm), True, True, Limits.MAXHT * kLengthUnits(Enum_LengthUnits.mm), False, NouvelleValeur) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Section, 2 * (MyCompositeSection.Section.Rc * Sqrt(2)), True, False, Limits.MAXHT, True, True, kLengthUnits(Enum_LengthUnits.mm), Valide_PRSSection, "hw", Mots(1), Mots(2), Mots(3), "mm")
                End If
            Case txt_PRSDimensions_Bf.Name
                ' The flange must hold the web plus a weld on each side, Tw + 2·Rc·√2, and is
                ' capped by Limits.MAXBF.
                If ValideSaisieTextBox(sender.Text, True, False, (MyCompositeSection.Section.Tw + 2 * MyCompositeSection.Section.Rc * Sqrt(2)) * kLengthUnits(Enum_LengthUnits.mm), True, True, Limits.MAXBF * kLengthUnits(Enum_LengthUnits.mm), False, NouvelleValeur) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Section, MyCompositeSection.Section.Tw + 2 * MyCompositeSection.Section.Rc * Sqrt(2), True, False, Limits.MAXBF, True, True, kLengthUnits(Enum_LengthUnits.mm), Valide_PRSSection, "bf", Mots(1), Mots(2), Mots(3), "mm")
                End If
            Case txt_PRSDimensions_Tf.Name
                ' The two flanges may fill at most what the welds leave of the total height, so
                ' the upper bound is the smaller of (Ht − 2·Rc·√2)/2 and Limits.MAXTF.
                If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTF * kLengthUnits(Enum_LengthUnits.mm), True, True, Min((MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Rc * Sqrt(2)) / 2, Limits.MAXTF) * kLengthUnits(Enum_LengthUnits.mm), False, NouvelleValeur) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Section, Limits.MINTF, True, True, Min((MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Rc * Sqrt(2)) / 2, Limits.MAXTF), True, True, kLengthUnits(Enum_LengthUnits.mm), Valide_PRSSection, "tf", Mots(1), Mots(2), Mots(3), "mm")
                End If
            Case txt_PRSDimensions_Tw.Name
                ' The web may use at most the flange width less both welds, and never more than
                ' Limits.MAXTW.
                If ValideSaisieTextBox(sender.Text, True, True, Limits.MINTW * kLengthUnits(Enum_LengthUnits.mm), True, True, Min(MyCompositeSection.Section.Bf - 2 * MyCompositeSection.Section.Rc * Sqrt(2), Limits.MAXTW) * kLengthUnits(Enum_LengthUnits.mm), False, NouvelleValeur) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Section, Limits.MINTW, True, True, Min(MyCompositeSection.Section.Bf - 2 * MyCompositeSection.Section.Rc * Sqrt(2), Limits.MAXTW), True, True, kLengthUnits(Enum_LengthUnits.mm), Valide_PRSSection, "tw", Mots(1), Mots(2), Mots(3), "mm")
                End If
            Case txt_PRSDimensions_Rc.Name
                ' The weld is bounded both ways. With Bf = 0.200, Tw = 0.010, Ht = 0.330 and Tf =
                ' 0.015, the flange-side limit (0.19)/2/√2 ≈ 0.0672 wins over the height-side
                ' limit (0.30)/2 = 0.15. Zero is accepted as the lower bound.
                If ValideSaisieTextBox(sender.Text, True, True, 0, True, False, Min((MyCompositeSection.Section.Bf - MyCompositeSection.Section.Tw) / 2 / Sqrt(2), (MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Tf) / 2) * kLengthUnits(Enum_LengthUnits.mm), False, NouvelleValeur) <> 0 Then
                    sender.ForeColor = ColorError
                    GestionErreurTextBox(sender, err_Section, 0, True, True, Min((MyCompositeSection.Section.Bf - MyCompositeSection.Section.Tw) / 2 / Sqrt(2), (MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Tf) / 2), True, False, kLengthUnits(Enum_LengthUnits.mm), Valide_PRSSection, "r", Mots(1), Mots(2), Mots(3), "mm")
                End If
        End Select

        ' The flag is read here after GestionErreurTextBox, the only call it is handed to. A
        ' rejected box is marked and blocks adding, and the section keeps its previous values.
        If Valide_PRSSection = False Then
            sender.Tag = "ERROR"
            btn_PRSDimensions_Add.Enabled = False
            Exit Sub    '-- gestion des messages d'erreur
        Else
            Select Case sender.Name
                Case txt_PRSDimensions_Hw.Name
                    ' The box holds the web height, but the section stores the total height. Tf is
                    ' added back twice, so 0.300 with Tf = 0.015 stores Ht = 0.330.
                    MyCompositeSection.Section.Ht = NouvelleValeur / kLengthUnits(Enum_LengthUnits.mm) + 2 * MyCompositeSection.Section.Tf
                Case txt_PRSDimensions_Bf.Name
                    MyCompositeSection.Section.Bf = NouvelleValeur / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_PRSDimensions_Tf.Name
                    MyCompositeSection.Section.Tf = NouvelleValeur / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_PRSDimensions_Tw.Name
                    MyCompositeSection.Section.Tw = NouvelleValeur / kLengthUnits(Enum_LengthUnits.mm)
                Case txt_PRSDimensions_Rc.Name
                    MyCompositeSection.Section.Rc = NouvelleValeur / kLengthUnits(Enum_LengthUnits.mm)
            End Select

            ' The error display is cleared for this box only; the other boxes keep their own
            ' state.
            sender.ForeColor = ColorOK
            err_Section.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ' Adding is re-enabled only as far as Check_PRSDimensionsTag allows, so one bad box
            ' still blocks it.
            btn_PRSDimensions_Add.Enabled = CBool(Check_PRSDimensionsTag())
            ' Builds the label, which is also the catalogue key, from the dimensions scaled by
            ' 1000. An example is "PRS 300x200x15x10x10".
            MyCompositeSection.Section.Etiquette = "PRS " & (MyCompositeSection.Section.Hw * 1000) & "x" & _
                                                   (MyCompositeSection.Section.Bf * 1000) & "x" & _
                                                   (MyCompositeSection.Section.Tf * 1000) & "x" & _
                                                   (MyCompositeSection.Section.Tw * 1000) & "x" & _
                                                   (MyCompositeSection.Section.Rc * 1000)
            ' Recomputes the displayed properties from the updated section.
            FillProperties()

        End If

    End Sub

    Private Sub ShowValuesPRSDimensions()

        ' The current unit index is saved so it can be put back after the boxes are rewritten.
        Dim formerUnit As Enum_LengthUnits = CType(indDimensionUnit, Enum_LengthUnits)

        ' While the boxes are rewritten, indDimensionUnit is held at mm; any code run by the
        ' resulting TextChanged events reads it at that value.
        indDimensionUnit = CShort(Enum_LengthUnits.mm)

        ' Each assignment raises TextChanged. The values, rounded to one decimal, are therefore
        ' validated and stored again, box by box in this order.
        txt_PRSDimensions_Hw.Text = Format(MyCompositeSection.Section.Hw * 1000, "0.0")
        txt_PRSDimensions_Bf.Text = Format(MyCompositeSection.Section.Bf * 1000, "0.0")
        txt_PRSDimensions_Tf.Text = Format(MyCompositeSection.Section.Tf * 1000, "0.0")
        txt_PRSDimensions_Tw.Text = Format(MyCompositeSection.Section.Tw * 1000, "0.0")
        txt_PRSDimensions_Rc.Text = Format(MyCompositeSection.Section.Rc * 1000, "0.0")
        indDimensionUnit = CShort(formerUnit)

    End Sub

    Private Sub txt_PRSDimensions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PRSDimensions_Hw.Leave, _
                                                                                                          txt_PRSDimensions_Bf.Leave, _
                                                                                                          txt_PRSDimensions_Tf.Leave, _
                                                                                                          txt_PRSDimensions_Tw.Leave, _
                                                                                                          txt_PRSDimensions_Rc.Leave

        ' Only an accepted entry is reformatted when focus leaves. A rejected one stays visible
        ' with its error.
        If sender.Tag = String.Empty Then
            ShowValuesPRSDimensions()
        End If

    End Sub

    Private Sub txt_PRSDimensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PRSDimensions_Hw.KeyPress, _
                                                                                                                           txt_PRSDimensions_Bf.KeyPress, _
                                                                                                                           txt_PRSDimensions_Tf.KeyPress, _
                                                                                                                           txt_PRSDimensions_Tw.KeyPress, _
                                                                                                                           txt_PRSDimensions_Rc.KeyPress
        ' Enter reformats only a valid box. Escape abandons the entry whatever its state.
        If e.KeyChar = ChrW(Keys.Return) And sender.Tag = String.Empty Then
            '-- actualisation des valeurs 
            ShowValuesPRSDimensions()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            ' The marker and error are cleared first, so the redisplay of the stored values can go
            ' through validation again.
            err_Section.SetError(CType(sender, Control), String.Empty)
            sender.Tag = String.Empty
            ShowValuesPRSDimensions()
        End If
    End Sub

    Private Sub btn_PRSDimensions_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Add.Click

        Dim Section As KeyValuePair(Of String, cls_Section)

        ' Fixes the range, profile kind, steel grade from the combo index, and the flag before
        ' comparing or storing.
        MyCompositeSection.Section.Gamme = "PRS"
        MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions
        MyCompositeSection.Section.indNuance = CType(cmb_SteelGrade.SelectedIndex, enu_SteelGrade)
        MyCompositeSection.Section.IsHiStar = False

        Dim TrouvesSimilaires As Boolean = False

        ' A duplicate needs both the same label key and the same section according to
        ' IsTheSameSection.
        For Each Section In MyCataloguePRSDimensions
            If Section.Key = MyCompositeSection.Section.Etiquette AndAlso Section.Value.IsTheSameSection(MyCompositeSection.Section) Then
                TrouvesSimilaires = True
                Exit For
            End If
        Next Section

        If TrouvesSimilaires = False Then
            ' Fully encased elements accept any section. Partially encased ones need Bf/Tf ≤
            ' 44·√(235000/fy). For example, with LimiteFy() = 355000 the limit is about 35.8, so
            ' Bf = 0.300 with Tf = 0.010 (ratio 30) passes. Any other element type is refused with
            ' Mots(8).
            If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased OrElse _
                    (MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased AndAlso _
                    MyCompositeSection.Section.Bf / MyCompositeSection.Section.Tf <= 44 * Sqrt(235000 / MyCompositeSection.Section.LimiteFy())) Then
                ' A new cls_Section built from the current one is stored under the label.
                MyCataloguePRSDimensions.Add(MyCompositeSection.Section.Etiquette, New cls_Section(MyCompositeSection.Section))
                lst_PRSDimensions_Profiles.Items.Add(MyCompositeSection.Section.Etiquette)
                lst_PRSDimensions_Profiles.SelectedIndices.Clear()
                ' Selecting the new last item raises SelectedIndexChanged, which loads it back
                ' from the catalogue.
                lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1
                btn_PRSDimensions_Remove.Enabled = True
            Else
                MsgBox(Mots(8), MsgBoxStyle.Critical, Me.Text)
            End If
        Else
            MsgBox(Mots(7), MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    Private Sub btn_PRSDimensions_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PRSDimensions_Remove.Click

        If lst_PRSDimensions_Profiles.SelectedItems.Count > 0 Then

            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Mots(0)
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon

            ' Nothing is removed unless the user answers Yes.
            If frm_MsgBoxYesNo.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim All As Integer = -1
                ' Items are removed from last selected to first. Each RemoveAt then shifts only
                ' indices above those still to be read, so the lower SelectedIndices stay valid.
                For i = lst_PRSDimensions_Profiles.SelectedItems.Count - 1 To 0 Step -1
                    All = lst_PRSDimensions_Profiles.SelectedIndices(i)
                    MyCataloguePRSDimensions.Remove(CType(lst_PRSDimensions_Profiles.SelectedItems(i), String))
                    lst_PRSDimensions_Profiles.Items.RemoveAt(All)
                Next i
                ' All ends as the lowest removed index. With five items and 1 and 3 removed, index
                ' 1 is selected again. With only index 4 removed, four items remain and the last,
                ' index 3, is chosen.
                If (All > -1) And (lst_PRSDimensions_Profiles.Items.Count > (All)) Then
                    lst_PRSDimensions_Profiles.SelectedIndex = All
                ElseIf lst_PRSDimensions_Profiles.Items.Count > 0 Then
                    lst_PRSDimensions_Profiles.SelectedIndex = lst_PRSDimensions_Profiles.Items.Count - 1
                End If
                btn_PRSDimensions_Remove.Enabled = (lst_PRSDimensions_Profiles.Items.Count > 0)
            End If
        End If

    End Sub

    Private Sub lst_PRSDimensions_Profiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_PRSDimensions_Profiles.SelectedIndexChanged

        ' Removal is allowed only while something is selected.
        If sender.SelectedItems.Count > 0 Then
            btn_PRSDimensions_Remove.Enabled = True
            MyCompositeSection.Section.Gamme = "PRSD"
            MyCompositeSection.Section.Etiquette = CType(sender.SelectedItems(0), String)
            ' The current section is replaced by a new cls_Section built from the catalogue entry
            ' found by the selected label.
            MyCompositeSection.Section = New cls_Section(MyCataloguePRSDimensions.Item(MyCompositeSection.Section.Etiquette))
            FillProperties()
            SelectedSection(True)
        Else
            btn_PRSDimensions_Remove.Enabled = False
        End If

    End Sub

    Private Sub cmb_BarsSteelGrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_BarsSteelGrade.SelectedIndexChanged
        ' Index −1, meaning no selection, leaves the stored grade unchanged.
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.BarsSteelGrade = CType(cmb_BarsSteelGrade.SelectedIndex, Enum_BarsSteelGrade)
        End If
    End Sub

    Private Sub cmb_ConcreteClass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ConcreteClass.SelectedIndexChanged
        ' As for bar steel, −1 leaves the concrete class unchanged.
        If sender.SelectedIndex > -1 Then
            MyCompositeSection.ConcreteClass = CType(cmb_ConcreteClass.SelectedIndex, Enum_ConcreteClass)
        End If
    End Sub

    Private Function Check_CompositeTag_yy() As Boolean
        ' True only when neither txt_hc nor txt_csz carries an error marker.
        Return If(Not txt_hc.Tag = String.Empty OrElse Not txt_csz.Tag = String.Empty, False, True)
    End Function

    Private Function Check_CompositeTag_zz() As Boolean
        ' True only when txt_bc, txt_csy and nud_nbBars are all free of error markers.
        Return If(Not txt_bc.Tag = String.Empty OrElse _
                        Not txt_csy.Tag = String.Empty OrElse _
                        Not nud_nbBars.Tag = String.Empty, _
                        False, True)
    End Function

    Private Function Check_CompositeTag() As Boolean
        ' Both groups must be clear for the composite input to count as valid.
        If Not Check_CompositeTag_yy() OrElse Not Check_CompositeTag_zz() Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Fill_grid_Layers_Partially()

        ' Rows are rebuilt from scratch, one per entry of z0.
        grid_LayersPosition.Rows.Clear()

        Dim indi As Integer
        '-- les barres des couches seront considérées identiques à celles de la première couche
        For indi = 0 To MyCompositeSection.z0.Count - 1
            '-- les seules infos que l'on peut actualiser sont les cotes
            '-- le reste est inactif
            grid_LayersPosition.Rows.Add()
            grid_LayersPosition.Rows(indi).Height = HLINEGRID
            grid_LayersPosition.Item(col_Layer.Index, indi).Value = (indi + 1) 'The first column 
            grid_LayersPosition.Item(col_Notation.Index, indi).Value = "z" & CStr(indi + 1)  'The 2nd column 
            grid_LayersPosition.Item(col_Position.Index, indi).Value = Format(MyCompositeSection.z0(indi) * kLengthUnits(Enum_LengthUnits.mm), "0.0")
            ' The first and last layers are locked, and so is the middle one when the count is
            ' odd. With five layers rows 0, 2 and 4 are locked; with four, only rows 0 and 3.
            If indi = 0 OrElse indi = MyCompositeSection.z0.Count - 1 OrElse 2 * indi = MyCompositeSection.z0.Count - 1 Then
                grid_LayersPosition.Item(col_Layer.Index, indi).Selected = True
                grid_LayersPosition.Item(col_Position.Index, indi).ReadOnly = True
                grid_LayersPosition.Item(col_Position.Index, indi).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next indi

    End Sub

    ''' <summary>
    ''' Reads y0 for indices 0 to nbBars − 1, so y0 must hold at least nbBars entries.
    ''' </summary>
    Private Sub Fill_grid_Bars_Partially()

        grid_BarsPosition.Rows.Clear()

        Dim indi As Integer
        '-- les barres des couches seront considérées identiques à celles de la première couche
        For indi = 0 To MyCompositeSection.nbBars - 1
            '-- les seules infos que l'on peut actualiser sont les cotes
            '-- le reste est inactif
            grid_BarsPosition.Rows.Add()
            grid_BarsPosition.Rows(indi).Height = HLINEGRID
            grid_BarsPosition.Item(col_1st_Layer.Index, indi).Value = (indi + 1) 'The first column 
            grid_BarsPosition.Item(col_1st_Notation.Index, indi).Value = "y" & CStr(indi + 1)  'The 2nd column 
            grid_BarsPosition.Item(col_1st_Position.Index, indi).Value = Format(MyCompositeSection.y0(indi) * kLengthUnits(Enum_LengthUnits.mm), "0.0")

            ' The first and last bars are always locked. The middle bar, found from y0.Count, is
            ' locked only for fully encased elements. With three bars this locks all rows when
            ' fully encased, and rows 0 and 2 otherwise.
            If indi = 0 OrElse indi = MyCompositeSection.nbBars - 1 OrElse (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased AndAlso 2 * indi = MyCompositeSection.y0.Count - 1) Then
                grid_BarsPosition.Item(col_1st_Layer.Index, indi).Selected = True
                grid_BarsPosition.Item(col_1st_Position.Index, indi).ReadOnly = True
                grid_BarsPosition.Item(col_1st_Position.Index, indi).Style.BackColor = System.Drawing.SystemColors.Control
            End If
        Next indi

    End Sub


End Class
