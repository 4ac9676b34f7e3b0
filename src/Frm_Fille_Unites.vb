''' <summary>
''' Shows three unit selectors for length, dimensions and forces, each filled from a shared unit
''' list and set to an index held in Frm_Options. Any later selection change copies all three
''' indices back to Frm_Options. The lbuild flag stays True while InitialiseFenetre fills the boxes,
''' so that the shared handler ignores the changes the filling itself raises. GestionLangue sets the
''' captions of labels and groups from a dictionary of translated texts.
''' </summary>
Public Class Frm_Fille_Unites
    ''' <summary>
    ''' True only while InitialiseFenetre is filling the combo boxes; the selection handler reads it
    ''' to skip writing back.
    ''' </summary>
    Private lbuild As Boolean                               'Etat de processus de construction de la boite de dialogue
    '****************************************************************************
    'Gestion de l'interface de la boite de dialogue
    '****************************************************************************
    Public Sub InitialiseFenetre()
        ' Clearing items and setting SelectedIndex raise SelectedIndexChanged. Without this guard,
        ' setting the length box would copy the still-empty dimension box's index (-1) into
        ' Frm_Options and overwrite the saved choice.
        lbuild = True
        '************************************************************************
        'Initialisation de la boite de dialogue
        '************************************************************************
        '****************************************************************************
        'Inittialisation des unites
        '****************************************************************************
        cmb_LengthUnit.Items.Clear()
        cmb_LengthUnit.Items.AddRange(tabLengthUnits)
        ' The stored index must lie within the list's range, or setting SelectedIndex throws.
        cmb_LengthUnit.SelectedIndex = Frm_Options.indLength_Local          'Se cale sur la dernière sélection enregistrée

        cmb_DimensionUnit.Items.Clear()
        ' Dimensions are picked from the same length units.
        cmb_DimensionUnit.Items.AddRange(tabLengthUnits)
        cmb_DimensionUnit.SelectedIndex = Frm_Options.indDimension_Local          'Se cale sur la dernière sélection enregistrée

        cmb_ForcesUnit.Items.Clear()
        cmb_ForcesUnit.Items.AddRange(tabForceUnits)
        cmb_ForcesUnit.SelectedIndex = Frm_Options.indForce_Local          'Se cale sur la dernière sélection enregistrée

        ' From here on, user selections are recorded.
        lbuild = False
    End Sub
    ''' <summary>
    ''' Every key read here must exist in Bloc, since the Dictionary indexer throws
    ''' KeyNotFoundException for a missing key.
    ''' </summary>
    Public Sub GestionLangue(ByVal Bloc As Dictionary(Of String, String))
        '****************************************************************************
        'Gestion multilangue
        '****************************************************************************
        etq_Units.Text = Bloc("GRPUNITS")
        lbl_Length.Text = Bloc("UNITSLENGTH")
        lbl_Dimensions.Text = Bloc("UNITSDIMENSIONS")
        lbl_Forces.Text = Bloc("UNITSFORCES")

        etq_Const.Text = Bloc("GRPCONST")
        grp_GeneralConsts.Text = Bloc("CONSTGENERAL")
        lbl_Gravity.Text = Bloc("CONSTGRAVITY")
        grp_SteelConsts.Text = Bloc("CONSTSTEEL")
        lbl_SteelRho.Text = Bloc("CONSTDENSITY")
        lbl_SteelYoung.Text = Bloc("CONSTYOUNG")
        lbl_SteelShear.Text = Bloc("CONSTSHEAR")
        lbl_SteelPoisson.Text = Bloc("CONSTPOISSON")
    End Sub
    '****************************************************************************
    'Gestion des unites
    '****************************************************************************
    Private Sub cmb_Unit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_DimensionUnit.SelectedIndexChanged, cmb_ForcesUnit.SelectedIndexChanged, cmb_LengthUnit.SelectedIndexChanged
        '************************************************************************
        'Prise en compte des unités
        '************************************************************************
        If lbuild Then Exit Sub
        ' All three indices are saved whichever box raised the event, so Frm_Options always
        ' matches the three boxes.
        Frm_Options.indLength_Local = cmb_LengthUnit.SelectedIndex
        Frm_Options.indDimension_Local = cmb_DimensionUnit.SelectedIndex
        Frm_Options.indForce_Local = cmb_ForcesUnit.SelectedIndex
    End Sub 'cmb_Unit_SelectedIndexChanged
End Class
