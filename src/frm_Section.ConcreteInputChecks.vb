' Validates the concrete-encasement inputs of a composite section and applies them: covers csy and
' csz (or ef), encasement sizes hc and bc, the numbers of bar layers and bars, the age at loading
' t0 and the relative humidity RH. txt_TextChanged sends each edit to a Check_ routine, or handles
' it inline. The Check_ routines parse the box, store the value in MyCompositeSection, mark a
' failing box with Tag "ERROR" and ColorError, and refresh the layer or bar grid and the drawing.
' SelectedSection enables and fills these controls, or clears them, when the selection changes.
' The shared lBuild flag silences every handler while code is filling controls.
Option Explicit On
Imports A3C
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Math
Imports System.Windows.Forms
Partial Public Class frm_Section
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Called with True or False each time the selection is re-evaluated. The full enable-and-fill
    ''' (or clear) pass runs only when the state differs from lSelectedSection. A repeat call with
    ''' True only revalidates the boxes against the possibly changed section type.
    ''' </summary>
    Private Sub SelectedSection(ByVal MylSelectedSection As Boolean)
        ' Properties:        txt_csy,txt_csz,txt_hc,txt_bc,nud_nbLayers,nud_nbBars
        '                    grid_LayersPosition,grid_BarsPosition,cmb_LongDiameters
        '                    cmb_TransDiameters,cmb_BarsSteelGrade,cmb_StructuralClass
        '                    cmb_ExposureClass,cmb_ConcreteClass,txt_AgeLoading,txt_RH
        '                    pic_Section
        ' Parameters input:  MylSelectedSection as Boolean : Boolean indicating if a section has been selected (True) or not (False)
        ' Result:            No

        If MylSelectedSection Then
            ' Bar and layer positions are reset only for a real user selection. While the form is
            ' being built (lBuild), the stored positions are kept.
            If Not lBuild Then
                ' Layers are reset before bars, and both are reset before the grids are refilled
                ' below.
                MyCompositeSection.InitialiseLayersPosition()
                MyCompositeSection.InitialiseBarsPosition()
            End If
        End If

        ' Forced colors
        txt_csy.ForeColor = ColorOK
        ' Clearing the Tag drops any earlier "ERROR" mark, so Check_CompositeTag and the
        ' cross-checks in Check_txt_csy and Check_txt_csz start from a clean state.
        txt_csy.Tag = String.Empty
        txt_csz.ForeColor = ColorOK
        txt_csz.Tag = String.Empty
        txt_hc.ForeColor = ColorOK
        txt_hc.Tag = String.Empty
        txt_bc.ForeColor = ColorOK
        txt_bc.Tag = String.Empty

        ' Empty Errors
        err_Section.Clear()

        ' lSelectedSection holds the state from the last call. The rest of this block runs only on
        ' a transition, so repeated True calls do not overwrite what the user has typed.
        If MylSelectedSection <> lSelectedSection Then
            'Allow or not the data selection
            lSelectedSection = MylSelectedSection

            ' The encasement height and width can be edited only for fully encased members. For a
            ' partially encased member they follow the section and are written below.
            txt_hc.Enabled = (lSelectedSection AndAlso (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased))
            txt_bc.Enabled = (lSelectedSection AndAlso (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased))
            txt_csy.Enabled = lSelectedSection
            txt_csz.Enabled = lSelectedSection
            nud_nbLayers.Enabled = lSelectedSection
            nud_nbBars.Enabled = lSelectedSection
            cmb_LongDiameter.Enabled = lSelectedSection
            cmb_TransDiameter.Enabled = lSelectedSection
            cmb_StructuralClass.Enabled = lSelectedSection
            cmb_ExposureClass.Enabled = lSelectedSection
            cmb_ConcreteClass.Enabled = lSelectedSection
            txt_AgeLoading.Enabled = lSelectedSection
            txt_RH.Enabled = lSelectedSection
            cmb_BarsSteelGrade.Enabled = lSelectedSection

            ' The two "not available" labels cover the drawing and the section panel whenever no
            ' section is selected.
            lbl_NotAvailableDrawing.Visible = Not lSelectedSection
            lbl_NotAvailableSection.Visible = Not lSelectedSection

            ' While the controls are blanked, lBuild is True. Each Text or SelectedIndex change
            ' then reaches txt_TextChanged or a Check_ routine that exits at once, instead of
            ' reporting empty fields as errors. Rows.Clear likewise skips the grid resize.
            If Not lSelectedSection Then
                ' Initialize the form's components
                lBuild = True ' Do not execute some code

                ' Grid of layers
                grid_LayersPosition.Rows.Clear()

                ' Grid of Bars
                grid_BarsPosition.Rows.Clear()

                ' Update geometry
                txt_hc.Text = String.Empty
                txt_bc.Text = String.Empty
                ' Update Diameters
                cmb_LongDiameter.SelectedIndex = -1
                cmb_TransDiameter.SelectedIndex = -1
                ' Update Classes
                cmb_StructuralClass.SelectedIndex = -1
                cmb_ExposureClass.SelectedIndex = -1
                cmb_ConcreteClass.SelectedIndex = -1
                cmb_BarsSteelGrade.SelectedIndex = -1
                ' Update Other properties
                txt_AgeLoading.Text = String.Empty
                txt_RH.Text = String.Empty

                ' Update Reinforcement
                txt_csy.Text = String.Empty
                txt_csz.Text = String.Empty
                ' Update Cnom
                txt_cnom.Text = String.Empty

                ' lBuild must be reset here. Otherwise every later edit on the form would be
                ' ignored.
                lBuild = False ' Terminate
            Else
                ' Update geometry
                txt_hc.Text = Format(MyCompositeSection.h() * kLengthUnits(2), "0.0")
                ' Stored lengths are multiplied by kLengthUnits(2) for display, and the Check_
                ' routines divide by the same factor when storing. Values are shown to one
                ' decimal.
                txt_bc.Text = Format(MyCompositeSection.b() * kLengthUnits(2), "0.0")
                ' Update Diameters
                ' See them in declarations
                ' Update Classes: Structural, Exposure, Concrete, Steel Class
                txt_csy.Text = Format(MyCompositeSection.csy * kLengthUnits(2), "0.0")
                ' txt_csz holds two different quantities. For a partially encased member it shows
                ' ef; for a fully encased one it shows csz. Check_txt_csz uses the same split when
                ' reading the box back.
                Select Case tabMembers(indMemberEnCours).ElementType
                    Case Enum_ElementTypes.PartiallyEncased
                        txt_csz.Text = Format(MyCompositeSection.ef * kLengthUnits(2), "0.0")
                    Case Enum_ElementTypes.FullyEncased
                        txt_csz.Text = Format(MyCompositeSection.csz * kLengthUnits(2), "0.0")
                End Select
                ' Taking the values from the class (MySection.Section)
                If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                    ' cay and caz are computed by the section from its dimensions, so they are
                    ' only displayed here and have no input check.
                    txt_cay.Text = Format(MyCompositeSection.cay() * kLengthUnits(2), "0.0")
                    txt_caz.Text = Format(MyCompositeSection.caz() * kLengthUnits(2), "0.0")
                End If
                ' The numeric up-down controls are loaded straight from the section counts. An
                ' out-of-range count would throw here, not be clipped.
                nud_nbLayers.Value = MyCompositeSection.nbLayers
                nud_nbBars.Value = MyCompositeSection.nbBars
                ' Combo indexes are taken directly from the section's stored indexes, so the combo
                ' item order must match the index order used by LongDiameters, TransDiameters and
                ' the class lists.
                cmb_LongDiameter.SelectedIndex = MyCompositeSection.ind_dLongBars
                cmb_TransDiameter.SelectedIndex = MyCompositeSection.ind_dTransBars
                cmb_StructuralClass.SelectedIndex = MyCompositeSection.StructuralClass
                cmb_ExposureClass.SelectedIndex = MyCompositeSection.ExposureClass
                If (MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased) OrElse (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased) Then
                    ' The cover from Cnom depends on the structural class, the exposure class and
                    ' the longitudinal bar index. That is why it is computed only after those
                    ' three values are in place.
                    txt_cnom.Text = Format(Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2), "0.0")
                End If
                cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
                cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
                txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
                txt_RH.Text = Format(MyCompositeSection.RH, "0.0")

                ' Fill in the grid layers and the grid bars
                Fill_grid_Bars_Partially()
                ' The grids are filled from positions already held by the section. The picture is
                ' then invalidated so it repaints with the new data.
                Fill_grid_Layers_Partially()

                ' Redraw picturebox
                pic_Section.Invalidate()
            End If
        Else
            ' When the selection stays True, only section-dependent values are refreshed. Cover
            ' and bar counts the user typed are kept and revalidated.
            If MylSelectedSection Then
                ' Update geometry because of possible redefinition by the section type
                If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.PartiallyEncased Then
                    ' For a partially encased member, hc and bc come from the steel section, so a
                    ' section-type change must update them before Check_txt_hc and Check_txt_bc
                    ' run.
                    txt_hc.Text = Format(MyCompositeSection.h() * kLengthUnits(2), "0.0")
                    txt_bc.Text = Format(MyCompositeSection.b() * kLengthUnits(2), "0.0")
                End If

                ' The covers are checked before the dimensions. The minimum hc uses csz and the
                ' minimum bc uses csy, so the dimension checks then see the updated covers.
                Check_txt_csy()
                Check_txt_csz()
                Check_txt_hc()
                Check_txt_bc()

                ' Taking the values from the class (MyCompositeSection.Section)
                If MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased Then
                    ' Only the derived cover distances and material data are reloaded. The
                    ' diameter and class combos keep their current indexes.
                    txt_cay.Text = Format(MyCompositeSection.cay() * kLengthUnits(2), "0.0")
                    txt_caz.Text = Format(MyCompositeSection.caz() * kLengthUnits(2), "0.0")
                End If
                cmb_ConcreteClass.SelectedIndex = MyCompositeSection.ConcreteClass
                cmb_BarsSteelGrade.SelectedIndex = MyCompositeSection.BarsSteelGrade
                txt_AgeLoading.Text = Format(MyCompositeSection.t0, "0")
                txt_RH.Text = Format(MyCompositeSection.RH, "0.0")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resizes the layer grid to fit its rows, up to the space above btn_UniformiseLayers. Runs
    ''' after every row addition or removal, including Rows.Clear in the error paths.
    ''' </summary>
    Private Sub Update_grid_LayersPosition_Size()
        ' Properties:        grid_LayersPosition
        '                    btn_UniformiseLayers
        ' Parameters input:  No
        ' Result:            No
        If lBuild Then Exit Sub

        ' Rows shown = min(RowCount, floor((button Y - grid Y - header - 11) / HLINEGRID)). With
        ' 10 rows, button at 300, grid at 100, header 20 and HLINEGRID 20, this gives
        ' floor(169/20) = 8 rows and a height of 8*20+20+2 = 182. Beyond that, the grid scrolls.
        grid_LayersPosition.Height = Min(grid_LayersPosition.RowCount, Floor((btn_UniformiseLayers.Location.Y - grid_LayersPosition.Location.Y - grid_LayersPosition.ColumnHeadersHeight - 11) / HLINEGRID)) * HLINEGRID + grid_LayersPosition.ColumnHeadersHeight + 2
        ' Uniformising needs more than one grid row and more than three layers in the section.
        btn_UniformiseLayers.Enabled = (grid_LayersPosition.RowCount > 1) AndAlso (MyCompositeSection.nbLayers > 3)
    End Sub

    ''' <summary>
    ''' Same sizing rule as Update_grid_LayersPosition_Size, applied to the bar grid and
    ''' btn_UniformiseBars, with the bar count in place of the layer count.
    ''' </summary>
    Private Sub Update_grid_BarsPosition_Size()
        ' Properties:        grid_BarsPosition
        '                    btn_UniformiseBars
        ' Parameters input:  No
        ' Result:            No
        If lBuild Then Exit Sub

        grid_BarsPosition.Height = Min(grid_BarsPosition.RowCount, Floor((btn_UniformiseBars.Location.Y - grid_BarsPosition.Location.Y - grid_BarsPosition.ColumnHeadersHeight - 11) / HLINEGRID)) * HLINEGRID + grid_BarsPosition.ColumnHeadersHeight + 2
        ' Enabled only with more than one grid row and more than three bars.
        btn_UniformiseBars.Enabled = (grid_BarsPosition.RowCount > 1) AndAlso (MyCompositeSection.nbBars > 3)
    End Sub

    ''' <summary>
    ''' Validates the csy cover against the minimum from Cnom. On success it stores csy and rebuilds
    ''' the bar positions; on failure it empties the bar grid.
    ''' </summary>
    Private Sub Check_txt_csy()
        ' Properties:        txt_csy
        '                    tabMembers()
        '                    indMemberEnCours
        ' Parameters input:  No
        ' Result:            No
        Dim csy As Double
        Dim Err As Integer
        Dim MyMinValue As Double

        ' Skipped while lBuild is set, so programmatic changes to txt_csy are not validated.
        If lBuild Then Exit Sub

        ' Initializes the color of the text in black
        txt_csy.ForeColor = ColorOK
        txt_csy.Tag = String.Empty

        ' Delete possible warnings
        err_Section.SetError(txt_csy, String.Empty)

        ' Check
        MyMinValue = Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2) - 0.000001 ' Cover without tolerance
        ' The minimum is Cnom in display units less 0.000001, so a value typed exactly at the
        ' limit passes despite floating-point rounding. For example, with Cnom*k = 30, the limit
        ' is 29.999999 and "30" is accepted.
        Err = ValideSaisieTextBox(txt_csy.Text, True, True, MyMinValue, False, False, -1, False, csy)
        If Err = 0 Then
            ' Stored in internal units by dividing by the display factor, the inverse of the
            ' Format calls in SelectedSection.
            MyCompositeSection.csy = csy / kLengthUnits(2)

            ' Check in front variables
            If txt_bc.Tag = "ERROR" Then
                ' The minimum bc depends on csy. If bc was rejected before, rechecking it now may
                ' clear that error, and Check_txt_bc then rebuilds the bars itself.
                Check_txt_bc()
            Else
                ' A valid csy changes the bar positions, so they are reinitialised and the grid
                ' refilled.
                MyCompositeSection.InitialiseBarsPosition()
                ' update part of grid_BarsPosition
                Fill_grid_Bars_Partially()
            End If
        Else
            ' there is an error, set it.
            ErrorTextBox(txt_csy, Err, err_Section, True, True, MyMinValue, False, False, -1, Enum_TypeOfVariable.None, "Csy", Mots(1), Mots(2), Mots(3), Mots(4))
            ' The "ERROR" tag is what Check_CompositeTag and the other Check_ routines read, not
            ' the colour or the ErrorProvider text.
            txt_csy.Tag = "ERROR"
            txt_csy.ForeColor = ColorError
            ' erase the grid_BarsPosition because of an error
            grid_BarsPosition.Rows.Clear()
        End If
        ' The drawing is shown only when every checked input is free of error tags. Otherwise the
        ' "not available" label covers it.
        If Check_CompositeTag() Then
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
        Else
            lbl_NotAvailableDrawing.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Handles two cases in one box. For a fully encased member it validates the csz cover like
    ''' csy. For a partially encased member it validates ef between bounds taken from the steel
    ''' section and the bar diameters.
    ''' </summary>
    Private Sub Check_txt_csz()
        ' Properties:        txt_csz
        '                    tabMembers()
        '                    indMemberEnCours
        ' Parameters input:  No
        ' Result:            No
        Dim csz As Double
        Dim Err As Integer
        Dim MyMinValue, MyMaxValue, ef_Max As Double

        If lBuild Then Exit Sub

        ' Initializes the color of the text in black
        txt_csz.ForeColor = ColorOK
        txt_csz.Tag = String.Empty

        ' Delete possible warnings
        err_Section.SetError(txt_csz, String.Empty)

        ' Check
        If (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased) Then
            ' Same Cnom-based minimum and 0.000001 tolerance as in Check_txt_csy, applied to the
            ' vertical cover.
            MyMinValue = Cnom(MyCompositeSection.StructuralClass, MyCompositeSection.ExposureClass, MyCompositeSection.ind_dLongBars) * kLengthUnits(2) - 0.000001 ' Cover without tolerance
            Err = ValideSaisieTextBox(txt_csz.Text, True, True, MyMinValue, False, False, -1, False, csz)
            If Err = 0 Then
                ' csz is stored before hc is rechecked, because the minimum hc is computed from
                ' csz.
                MyCompositeSection.csz = csz / kLengthUnits(2)

                ' Check in front variables
                If (txt_hc.Tag = "ERROR") Then
                    ' A previously rejected hc may become valid with the new csz, so hc is
                    ' rechecked instead of rebuilding the layers directly.
                    Check_txt_hc()
                Else
                    ' Layers are rebuilt from the new cover only when hc was not in error.
                    MyCompositeSection.InitialiseLayersPosition()
                    ' update part of grid_LayersPosition
                    Fill_grid_Layers_Partially()
                End If
            Else
                ' there is an error, set it.
                ErrorTextBox(txt_csz, Err, err_Section, True, True, MyMinValue, False, False, -1, Enum_TypeOfVariable.None, "Csz", Mots(1), Mots(2), Mots(3), Mots(4))
            End If
        Else
            ' Despite its name, ef_Max is the lower bound: R - dL/2 - dT, in display units, less
            ' the tolerance and floored at 0. For R = 27, dL = 16 and dT = 8, this gives 11 less
            ' 0.000001.
            ef_Max = Max(0, (MyCompositeSection.Section.R - LongDiameters(MyCompositeSection.ind_dLongBars) / 2 - TransDiameters(MyCompositeSection.ind_dTransBars)) * kLengthUnits(2) - 0.000001)
            ' The upper bound is (Ht - 2*Tf - 2*dT - (DistanceMin2Bars + dL) - dL) / 2 plus the
            ' tolerance. Max() keeps it at or above the lower bound. For Ht = 300, Tf = 15, dT =
            ' 8, DistanceMin2Bars = 20 and dL = 16, this is (300-30-16-36-16)/2 = 101, so ef must
            ' lie in 11..101.
            MyMaxValue = Max(ef_Max, (MyCompositeSection.Section.Ht - 2 * MyCompositeSection.Section.Tf - 2 * TransDiameters(MyCompositeSection.ind_dTransBars) - (MyCompositeSection.DistanceMin2Bars() + LongDiameters(MyCompositeSection.ind_dLongBars)) * 1 - LongDiameters(MyCompositeSection.ind_dLongBars)) / 2 * kLengthUnits(2) + 0.000001)
            Err = ValideSaisieTextBox(txt_csz.Text, True, True, ef_Max, True, True, MyMaxValue, False, csz)
            If Err = 0 Then
                ' The accepted value goes to ef, not csz. The partially encased branch does not
                ' recheck hc.
                MyCompositeSection.ef = csz / kLengthUnits(2)

                MyCompositeSection.InitialiseLayersPosition()
                ' update part of grid_LayersPosition
                Fill_grid_Layers_Partially()
            Else
                ' there is an error, set it.
                ErrorTextBox(txt_csz, Err, err_Section, True, True, ef_Max, True, True, MyMaxValue, Enum_TypeOfVariable.None, "ef", Mots(1), Mots(2), Mots(3), Mots(4))
            End If
        End If

        ' Err is set by whichever branch ran, so one error block serves both cases. It tags the
        ' box and empties the layer grid.
        If (Err <> 0) Then
            txt_csz.Tag = "ERROR"
            txt_csz.ForeColor = ColorError
            ' erase the grid_LayersPosition because of an error
            grid_LayersPosition.Rows.Clear()
        End If
        ' The drawing availability is refreshed whatever the outcome, so it reflects the new tag
        ' state.
        If Check_CompositeTag() Then
            pic_Section.Invalidate()
            lbl_NotAvailableDrawing.Visible = False
        Else
            lbl_NotAvailableDrawing.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Only fully encased members validate hc. For other types this resets the box to OK and clears
    ''' its error, with nothing stored.
    ''' </summary>
    Private Sub Check_txt_hc()
        ' Properties:        txt_hc
        '                    tabMembers()
        '                    indMemberEnCours
        ' Parameters input:  No
        ' Result:            No
        Dim hc As Double
        Dim Err As Integer
        Dim MyMinValue As Double

        ' Skipped during programmatic filling.
        If lBuild Then Exit Sub

        ' Initializes the color of the text in black
        txt_hc.ForeColor = ColorOK
        txt_hc.Tag = String.Empty

        ' Delete possible warnings
        err_Section.SetError(txt_hc, String.Empty)

        ' Check
        If (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased) Then
            ' Deep min
            MyMinValue = Max(MyCompositeSection.Section.Ht + 2 * (MyCompositeSection.csz + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars)), (MyCompositeSection.DistanceMin2Bars() + LongDiameters(MyCompositeSection.ind_dLongBars)) * (MyCompositeSection.nbLayers - 1) + 2 * (MyCompositeSection.csz + TransDiameters(MyCompositeSection.ind_dTransBars)) + LongDiameters(MyCompositeSection.ind_dLongBars)) * kLengthUnits(2) - 0.000001
            ' The minimum hc is the larger of two values. One is Ht + 2*(csz + dT + dL). The other
            ' is (DistanceMin2Bars + dL)*(nbLayers - 1) + 2*(csz + dT) + dL. For Ht = 300, csz =
            ' 30, dT = 8, dL = 16, DistanceMin2Bars = 20 and 3 layers, this is max(408, 164) =
            ' 408, less 0.000001.
            Err = ValideSaisieTextBox(txt_hc.Text, True, True, MyMinValue, False, False, -1, True, hc)
            If Err = 0 Then
                ' hc is stored before caz is displayed, because caz is derived from the stored
                ' dimensions.
                MyCompositeSection.hc = hc / kLengthUnits(2)

                ' Layers are rebuilt only when Check_CompositeTag_yy allows it, so a still-invalid
                ' csz or layer count does not produce positions.
                If Check_CompositeTag_yy() Then
                    MyCompositeSection.InitialiseLayersPosition()
                    ' update part of grid_LayersPosition
                    Fill_grid_Layers_Partially()
                End If

                ' Taking the values from the class (cls_CompositeSection)
                txt_caz.Text = Format(MyCompositeSection.caz() * kLengthUnits(2), "0.0")
            Else
                ' there is an error, set it.
                ErrorTextBox(txt_hc, Err, err_Section, True, True, MyMinValue, False, False, -1, Enum_TypeOfVariable.None, "hc", Mots(1), Mots(2), Mots(3), Mots(4))
                ' A rejected hc leaves no valid caz, so its box is emptied, not left showing a
                ' stale value.
                txt_caz.Text = String.Empty
                txt_hc.Tag = "ERROR"
                txt_hc.ForeColor = ColorError
                ' erase the grid_LayersPosition because of an error
                grid_LayersPosition.Rows.Clear()
            End If
            If Check_CompositeTag() Then
                pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
            Else
                lbl_NotAvailableDrawing.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Check_txt_hc for the width: csy, Bf and the bar count replace csz, Ht and the
    ''' layer count, and cay replaces caz.
    ''' </summary>
    Private Sub Check_txt_bc()
        ' Properties:        txt_bc
        '                    tabMembers()
        '                    indMemberEnCours
        ' Parameters input:  No
        ' Result:            No
        Dim bc As Double
        Dim Err As Integer
        Dim MyMinValue As Double

        If lBuild Then Exit Sub

        ' Initializes the color of the text in black
        txt_bc.ForeColor = ColorOK
        txt_bc.Tag = String.Empty

        ' Delete possible warnings
        err_Section.SetError(txt_bc, String.Empty)

        ' Check
        If (MyCompositeSection.ElementType = Enum_ElementTypes.FullyEncased) Then
            ' Width min
            MyMinValue = Max(MyCompositeSection.Section.Bf + 2 * (MyCompositeSection.csy + TransDiameters(MyCompositeSection.ind_dTransBars) + LongDiameters(MyCompositeSection.ind_dLongBars)), 2 * (MyCompositeSection.csy + TransDiameters(MyCompositeSection.ind_dTransBars)) + LongDiameters(MyCompositeSection.ind_dLongBars) + (MyCompositeSection.DistanceMin2Bars() + LongDiameters(MyCompositeSection.ind_dLongBars)) * (MyCompositeSection.nbBars - 1)) * kLengthUnits(2) - 0.000001
            ' The minimum bc is the larger of Bf + 2*(csy + dT + dL) and 2*(csy + dT) + dL +
            ' (DistanceMin2Bars + dL)*(nbBars - 1). For Bf = 200, csy = 30, dT = 8, dL = 16,
            ' DistanceMin2Bars = 20 and 4 bars, this is max(308, 200) = 308.
            Err = ValideSaisieTextBox(txt_bc.Text, True, True, MyMinValue, False, False, -1, True, bc)
            If Err = 0 Then
                ' Stored in internal units; cay is derived from it below.
                MyCompositeSection.bc = bc / kLengthUnits(2)

                ' Bars are rebuilt only when Check_CompositeTag_zz allows it.
                If Check_CompositeTag_zz() Then
                    MyCompositeSection.InitialiseBarsPosition()
                    ' update part of grid_BarsPosition
                    Fill_grid_Bars_Partially()
                End If

                ' Taking the values from the class (cls_CompositeSection)
                txt_cay.Text = Format(MyCompositeSection.cay() * kLengthUnits(2), "0.0")
                If Check_CompositeTag() Then
                    pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                Else
                    lbl_NotAvailableDrawing.Visible = True
                End If
            Else
                ' there is an error, set it.
                ErrorTextBox(txt_bc, Err, err_Section, True, True, MyMinValue, False, False, -1, Enum_TypeOfVariable.None, "bc", Mots(1), Mots(2), Mots(3), Mots(4))
                ' Without a valid bc, cay cannot be shown, so the box is emptied.
                txt_cay.Text = String.Empty
                txt_bc.Tag = "ERROR"
                txt_bc.ForeColor = ColorError
                ' erase the grid_BarsPosition because of an error
                grid_BarsPosition.Rows.Clear()
            End If
            ' Drawing availability is refreshed after both the success and the error path.
            If Check_CompositeTag() Then
                pic_Section.Invalidate()
                lbl_NotAvailableDrawing.Visible = False
            Else
                lbl_NotAvailableDrawing.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the dimension, cover, count, age and humidity inputs. It dispatches on
    ''' sender.Name, so each control must keep a distinct name.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_hc.TextChanged, txt_bc.TextChanged, txt_csz.TextChanged, txt_csy.TextChanged, nud_nbBars.ValueChanged, nud_nbLayers.ValueChanged, txt_AgeLoading.TextChanged, txt_RH.TextChanged
        ' Properties:        nud_nbLayers
        '                    nud_nbBars
        '                    MySection
        ' Parameters input:  sender
        '                    e
        ' Result:            No
        Dim Err As Integer

        ' lBuild blocks every branch. This is what lets SelectedSection blank or load the controls
        ' without triggering validation.
        If lBuild Then Exit Sub

        ' sender is typed Object, so .Name is resolved at run time. That works for both TextBox
        ' and NumericUpDown senders.
        Select Case sender.Name
            Case txt_hc.Name
                Check_txt_hc()
            Case txt_bc.Name
                Check_txt_bc()
            Case nud_nbLayers.Name
                ' The layer count is accepted without a check of its own. Check_CompositeTag_yy
                ' then decides whether the layers can be rebuilt with it.
                MyCompositeSection.nbLayers = nud_nbLayers.Value
                ' Layers are rebuilt only if the related inputs are free of errors. The drawing
                ' state is refreshed either way.
                If Check_CompositeTag_yy() Then
                    MyCompositeSection.InitialiseLayersPosition()
                    ' update part of grid_LayersPosition
                    Fill_grid_Layers_Partially()
                End If
                If Check_CompositeTag() Then
                    pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                Else
                    lbl_NotAvailableDrawing.Visible = True
                End If
            Case nud_nbBars.Name
                ' A partially encased member needs an even number of bars. An odd count is flagged
                ' and is not copied into the section, which keeps its previous nbBars.
                If (MyCompositeSection.ElementType = Enum_ElementTypes.PartiallyEncased) AndAlso ((nud_nbBars.Value Mod 2) <> 0) Then
                    err_Section.SetError(nud_nbBars, Mots(6))
                    nud_nbBars.Tag = "ERROR"
                    nud_nbBars.ForeColor = ColorError
                Else
                    nud_nbBars.ForeColor = ColorOK
                    nud_nbBars.Tag = String.Empty
                    err_Section.SetError(nud_nbBars, String.Empty)
                    ' Only an accepted count reaches the section. Bar positions below are rebuilt
                    ' from the section's count, not the control's.
                    MyCompositeSection.nbBars = nud_nbBars.Value
                End If
                ' As with layers, bars are rebuilt only when Check_CompositeTag_zz passes.
                If Check_CompositeTag_zz() Then
                    MyCompositeSection.InitialiseBarsPosition()
                    ' update part of grid_BarsPosition
                    Fill_grid_Bars_Partially()
                End If
                If Check_CompositeTag() Then
                    pic_Section.Invalidate()
                    lbl_NotAvailableDrawing.Visible = False
                Else
                    lbl_NotAvailableDrawing.Visible = True
                End If
            Case txt_csy.Name
                Check_txt_csy()
            Case txt_csz.Name
                Check_txt_csz()
            Case txt_AgeLoading.Name
                ' The age is parsed straight into MyCompositeSection.t0, with no unit conversion,
                ' against the bound 3 passed to both validation and message. No grid or drawing
                ' depends on it.
                Err = ValideSaisieTextBox(txt_AgeLoading.Text, True, True, 3, False, False, -1, True, MyCompositeSection.t0)
                If Err <> 0 Then
                    ErrorTextBox(txt_AgeLoading, Err, err_Section, True, True, 3, False, False, -1, Enum_TypeOfVariable.None, "t0", Mots(1), Mots(2), Mots(3), Mots(4))
                    txt_AgeLoading.Tag = "ERROR"
                    txt_AgeLoading.ForeColor = ColorError
                Else
                    txt_AgeLoading.ForeColor = ColorOK
                    txt_AgeLoading.Tag = String.Empty
                    err_Section.SetError(txt_AgeLoading, String.Empty)
                End If
            Case txt_RH.Name
                ' RH is parsed straight into MyCompositeSection.RH. The bounds 0 and 100 go to
                ' both ValideSaisieTextBox and ErrorTextBox so the message matches the check.
                Err = ValideSaisieTextBox(txt_RH.Text, True, False, 0, True, True, 100, True, MyCompositeSection.RH)
                If Err <> 0 Then
                    ErrorTextBox(txt_RH, Err, err_Section, True, False, 0, True, True, 100, Enum_TypeOfVariable.None, "RH", Mots(1), Mots(2), Mots(3), Mots(4))
                    txt_RH.Tag = "ERROR"
                    txt_RH.ForeColor = ColorError
                Else
                    txt_RH.ForeColor = ColorOK
                    txt_RH.Tag = String.Empty
                    err_Section.SetError(txt_RH, String.Empty)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any row addition, including Fill_grid_Layers_Partially refilling the grid, resizes it and
    ''' re-evaluates btn_UniformiseLayers.
    ''' </summary>
    Private Sub grid_LayersPosition_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_LayersPosition.RowsAdded
        ' Properties:        grid_LayersPosition
        ' Parameters input:  sender: object raising the event
        '                    e: event data of the RowsAdded event
        ' Result:            No
        Update_grid_LayersPosition_Size()
    End Sub

    ''' <summary>
    ''' Row removals, including Rows.Clear in the error paths, shrink the grid. This is skipped
    ''' while lBuild is set.
    ''' </summary>
    Private Sub grid_LayersPosition_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_LayersPosition.RowsRemoved
        ' Properties:        grid_LayersPosition
        ' Parameters input:  sender: object raising the event
        '                    e: event data of the RowsRemoved event
        ' Result:            No
        Update_grid_LayersPosition_Size()
    End Sub

    ''' <summary>
    ''' Keeps the bar grid height and btn_UniformiseBars in step with the rows added.
    ''' </summary>
    Private Sub grid_BarsPosition_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles grid_BarsPosition.RowsAdded
        ' Properties:        grid_BarsPosition
        ' Parameters input:  sender: object raising the event
        '                    e: event data of the RowsAdded event
        ' Result:            No
        Update_grid_BarsPosition_Size()
    End Sub

    ''' <summary>
    ''' Keeps the bar grid height and btn_UniformiseBars in step after removals, such as clearing on
    ''' a rejected csy or bc.
    ''' </summary>
    Private Sub grid_BarsPosition_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grid_BarsPosition.RowsRemoved
        ' Properties:        grid_BarsPosition
        ' Parameters input:  sender: object raising the event
        '                    e: event data of the RowsRemoved event
        ' Result:            No
        Update_grid_BarsPosition_Size()
    End Sub
End Class
