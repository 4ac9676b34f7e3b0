' Drives the steel-profile part of the calculation form: series and profile list boxes for the
' CHS, SHS and RHS catalogues, plus an fy text box for imposed steel. Choosing a series fills its
' profile list, filtered by the lSoftLimited option, and selects the first profile. That
' selection's change event calls the matching Show routine, which copies the selection into
' MySection and reloads it from the catalogue. The Show routine then refreshes the steel grid, the
' property grid and the drawing, and sets which buttons are enabled and which controls are
' visible. The fy box shares state with the Show routines through its Tag: an "ERROR" tag left by
' invalid input keeps Add and OK disabled while expert mode and chk_FyImposed are both on. A valid
' fy is written to StockFy and MySection.AcierNew.FyImpose, and every pass with a full selection
' ends with FillProperties and a redraw of img_Profile.
Imports Elnevik_Analys2D_A3C.Cst_TicmCADRE
Imports Elnevik_Analys2D_A3C.PRC_CADRE
Imports Elnevik_Analys2D_A3C.PRC_TOOL
Imports Elnevik_Analys2D_A3C.PRC_Visualization
Imports Elnevik_LTBN_A3C.DB_PRC
Imports Elnevik_LTBN_A3C.PRC_LTBN

Partial Public Class frm_CalculationNew
    Inherits System.Windows.Forms.Form

    Public Enum EnuDrawProperty
        Fy
        Fu
    End Enum

    Private Enum enu_Contents
        Name
        Type
        Grade
        Quality
        Reduction
        Geometry
        Properties
    End Enum

    Private Enum enu_I
        bf
        tf
        hw
        tw
        r
    End Enum

    Private Enum enu_CHS
        d
        t
    End Enum

    Private Enum enu_SHS
        b
        t
        rint
        rext
    End Enum

    Private Enum enu_RHS
        h
        b
        t
        rint
        rext
    End Enum

    Public Structure strucAcierLocal
        Dim Nuance As String
        Dim Qualite As String
        Dim Norme As String
        Dim Reduc As String
        Dim lAvailable As Boolean
    End Structure

#Region "Variables"

#End Region

#Region "Saisies"

#Region "Saisie Fy"
    ''' <summary>
    ''' Validates each edit of the fy box and, on success, pushes the value into the section; the
    ''' Tag it leaves ("ERROR" or empty) is what ShowCHS, ShowSHS and ShowRHS later test when
    ''' enabling Add and OK.
    ''' </summary>
    Private Sub txt_fy_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_fy.TextChanged
        ' gestion activation boutons
        Dim lgError As Boolean
        Dim val_double As Double

        ' While lBuild is set the handler does nothing, so text assigned during setup is neither
        ' validated nor copied into MySection.
        If Not lBuild Then
            ' effacement de toute erreur
            sender.ForeColor = ColorOK
            ' Error state is cleared first so that an entry that was flagged before and is now
            ' valid ends with an empty Tag and no error icon.
            err_Calculation.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ' gestion valeurs autorisées
            ' c'est toujours un double strictement positif
            ' gestion décision et erreur
            If ValideSaisieTextBox(sender.Text,
                                   True, True, Limits.FYMIN,
                                   True, True, Limits.FYMAX,
                                   False, val_double) <> 0 Then ' <<<<--------------- aucun appel a une base de donnees
                ' A nonzero result means the text failed the numeric or FYMIN to FYMAX checks; on
                ' this branch StockFy and FyImpose keep their previous values.
                sender.ForeColor = ColorError
                sender.Tag = "ERROR"
                GestionErreurTextBox(sender, err_Calculation, Limits.FYMIN, True, True,
                                     Limits.FYMAX, True, True,
                                     1.0, lgError,
                                     "fy", str_ERRVALEUR, str_ERRVALNUM, str_ERRVALHLIM, " MPa")
                ' activation / désactivation
                btn_OK.Enabled = False
                ' Both buttons stay disabled until a valid value is typed; the class-4 labels are
                ' left as they were.
                btn_Add.Enabled = False
            Else
                ' sauvegarde en local
                Me.StockFy = val_double ' <<<<--------------------------------- aucun appel a une base de donnees

                ' mise à jour de la classe section
                MySection.AcierNew.FyImpose = val_double

                ' activation
                btn_OK.Enabled = True
                ' Classe_CHS is read only after FyImpose has been assigned. A class-4 circular
                ' section blocks Add for both the catalogue and the dimensions entry, each with
                ' its own label; every other case, SHS and RHS included, enables Add and hides
                ' both labels.
                If MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue AndAlso
                    MySection.Classe_CHS() = 4 Then
                    btn_Add.Enabled = False
                    lbl_CHS_Class4.Visible = True
                ElseIf MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions AndAlso
                    MySection.Classe_CHS() = 4 Then
                    btn_Add.Enabled = False
                    lbl_CHSDimensions_Class4.Visible = True
                Else
                    btn_Add.Enabled = True
                    lbl_CHS_Class4.Visible = False
                    lbl_CHSDimensions_Class4.Visible = False
                End If
            End If

            ' RAZ initialisation des paramètres section et
            ' propagation de la modification dans toutesles classes impactées (modèle, vue)
            FillProperties()

            ' rafraichissement affichage dessin
            img_Profile.Invalidate()
        End If
    End Sub


#End Region

#Region "Personaliser"
    Private Sub lnk_tecom_LinkClicked(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_tecom.LinkClicked
        ' Any exception from launching the mail link is swallowed, so a failed launch shows no
        ' message and the form carries on.
        Try
            StartWithSystem("mailto:contact@support.example")
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Laminé / Formé à froid"
    ' Update the cold-formed information for CHS

    Private Sub Update_CHS_HotRolled(ByVal SerieName As String)
        ' Only the last character of the trimmed series name decides: a trailing C or c gives the
        ' cold-formed text, anything else the hot-finished text; for example "ABC 1c" ends in c
        ' and is shown as cold-formed. An empty or blank name makes Substring receive -1 and
        ' throw.
        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_CHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_CHS_HotRolled.Text = str_HotFinished
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the profile list for the chosen CHS series and records the series in
    ''' MySection.Gamme; loading the profile itself is left to the profile selection event.
    ''' </summary>
    Private Sub lst_CHS_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_CHS_Serie.SelectedIndexChanged
        Dim Profile As KeyValuePair(Of String, cls_Section)
        Dim ItemGamme As strucGamme

        If lst_CHS_Serie.SelectedItems.Count > 0 Then
            lst_CHS_Profile.Items.Clear()
            ' The first selected series text is the key into the catalogue's Series collection.
            ItemGamme = Me.MyCatalogueCHS.Series.Item(lst_CHS_Serie.SelectedItems.Item(0))

            For Each Profile In ItemGamme.Profiles
                ' A profile is listed when it is flagged lSoftCompatible or when lSoftLimited is
                ' off; with lSoftLimited on, profiles without the flag are hidden.
                If Profile.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then lst_CHS_Profile.Items.Add(Profile.Value.Etiquette)
            Next Profile

            Me.MySection.Gamme = lst_CHS_Serie.SelectedItems.Item(0)
            ' Setting index 0 raises lst_CHS_Profile_SelectedIndexChanged, so ShowCHS loads the
            ' first profile before the hot/cold label is updated. If the filter above listed no
            ' profile, nothing is selected.
            If lst_CHS_Profile.Items.Count > 0 Then lst_CHS_Profile.SelectedIndex = 0

            ' Update the cold-formed information
            Update_CHS_HotRolled(Me.MySection.Gamme)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected CHS profile into MySection and refreshes the dependent controls; without
    ''' a complete selection it hides the detail controls instead.
    ''' </summary>
    Private Sub ShowCHS()
        Dim ImposedSteel As Boolean

        ' All four checks are needed: an empty list or a list with nothing selected takes the Else
        ' branch.
        If lst_CHS_Serie.Items.Count > 0 AndAlso _
        lst_CHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_CHS_Profile.Items.Count > 0 AndAlso _
        lst_CHS_Profile.SelectedItems.Count > 0 Then

            ' SelectedItem is the first selected entry, so this repeats the Gamme the series
            ' handler set, and also covers calls that do not come through that handler.
            MySection.Gamme = lst_CHS_Serie.SelectedItem
            MySection.Etiquette = lst_CHS_Profile.SelectedItem
            ' The series and label just copied into the section are the lookup key for the
            ' catalogue transfer, which must run before the steel grid and properties are
            ' refreshed from AcierNew.
            Call MySection.TransfertFromCatalogueCHS(MySection.Gamme, _
                                                 MySection.Etiquette, _
                                                 ImposedSteel)


            ' MAJ nuance / qualite / reduction
            MAJ_grid_Steel(HSSteelBase, MyCatalogueCHS.CorIndStd, _
                           OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            ' Proprietes / dessin
            FillProperties()
            ' After the redraw, Add depends on the class. Below 4 it follows the OK rule: with
            ' expert mode on, chk_FyImposed checked and txt_fy tagged "ERROR", Not True OrElse
            ' False gives disabled, while with expert mode off it is enabled whatever the Tag. At
            ' class 4, Add is enabled only when more than one profile is selected, and the warning
            ' label shows only when exactly one is.
            img_Profile.Invalidate()

            ' activation bouton <Add>
            If MySection.Classe_CHS() < 4 Then
                ' Une classe de moins que 4 : pas de problème
                btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
                ' On cache le message d'erreur de la classe 4
                lbl_CHS_Class4.Visible = False

            Else
                ' classe 4 >> on accepte l'acier grâce à ce bricolage
                btn_Add.Enabled = lst_CHS_Profile.SelectedItems.Count > 1

                ' le message d'erreur de la classe 4 n'est visible qu'
                ' ici et donc quand les classes 1,2,3,4 apparaissent
                lbl_CHS_Class4.Visible = (lst_CHS_Profile.SelectedItems.Count = 1)

            End If

            ' visibility
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            ' When expert mode and chk_FyImposed are both on, the steel grid and reduction curve
            ' give way to the fy entry controls; chk_FyImposed itself is shown whenever expert
            ' mode is on.
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            txt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            lbl_fy_Unit.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            ' activation bouton <OK>
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
        Else
            ' désactivation bouton <Add> <OK>
            btn_Add.Enabled = False

            ' rendre invisible grille
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            ' With nothing selected, Add is disabled but OK stays enabled.
            btn_OK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Every change of profile selection, including the SelectedIndex = 0 set by the series
    ''' handler, reloads through ShowCHS.
    ''' </summary>
    Private Sub lst_CHS_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_CHS_Profile.SelectedIndexChanged
        Call ShowCHS()
    End Sub
#End Region

#Region "SHS - Laminé / Formé à froid"
    ''' <summary>
    ''' Same last-character rule as Update_CHS_HotRolled, written to the SHS label.
    ''' </summary>
    Private Sub Update_SHS_HotRolled(ByVal SerieName As String)
        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_SHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_SHS_HotRolled.Text = str_HotFinished
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the CHS series handler, against MyCatalogueSHS and the SHS lists.
    ''' </summary>
    Private Sub lst_SHS_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_SHS_Serie.SelectedIndexChanged
        Dim Profile As KeyValuePair(Of String, cls_Section)
        Dim ItemGamme As strucGamme

        If lst_SHS_Serie.SelectedItems.Count > 0 Then
            lst_SHS_Profile.Items.Clear()
            ItemGamme = Me.MyCatalogueSHS.Series.Item(lst_SHS_Serie.SelectedItems.Item(0))

            For Each Profile In ItemGamme.Profiles
                If Profile.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then lst_SHS_Profile.Items.Add(Profile.Value.Etiquette)
            Next Profile

            Me.MySection.Gamme = lst_SHS_Serie.SelectedItems.Item(0)
            ' Raises lst_SHS_Profile_SelectedIndexChanged, so ShowSHS runs first. Nothing is
            ' selected if no profile passed the filter.
            If lst_SHS_Profile.Items.Count > 0 Then lst_SHS_Profile.SelectedIndex = 0

            ' Update the cold-formed for SHS - information
            Update_SHS_HotRolled(Me.MySection.Gamme)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ShowCHS for the SHS lists but makes no class check, so Add always follows the same
    ''' expert-mode and Tag rule as OK.
    ''' </summary>
    Private Sub ShowSHS()
        Dim ImposedSteel As Boolean

        If lst_SHS_Serie.Items.Count > 0 AndAlso _
        lst_SHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_SHS_Profile.Items.Count > 0 AndAlso _
        lst_SHS_Profile.SelectedItems.Count > 0 Then
            MySection.Gamme = lst_SHS_Serie.SelectedItem
            MySection.Etiquette = lst_SHS_Profile.SelectedItem
            Call MySection.TransfertFromCatalogueSHS(MySection.Gamme, _
                                                 MySection.Etiquette, _
                                                 ImposedSteel)

            ' MAJ nuance / qualite / reduction
            MAJ_grid_Steel(HSSteelBase, MyCatalogueSHS.CorIndStd, _
                           OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            ' Proprietes / dessin
            FillProperties()
            img_Profile.Invalidate()

            ' activation
            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

            ' visibility
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            txt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            lbl_fy_Unit.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            ' activation bouton <OK>
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

        Else
            ' desactivation bouton <Add>
            btn_Add.Enabled = False

            ' rendre invisible grille
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            btn_OK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads through ShowSHS on every profile selection change.
    ''' </summary>
    Private Sub lst_SHS_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_SHS_Profile.SelectedIndexChanged
        Call ShowSHS()
    End Sub
#End Region

#Region "RHS - Laminé / Formé à froid"
    ''' <summary>
    ''' Same last-character rule as Update_CHS_HotRolled, written to the RHS label.
    ''' </summary>
    Private Sub Update_RHS_HotRolled(ByVal SerieName As String)
        If SerieName.Trim.Substring(SerieName.Trim.Length - 1).ToUpper = "C" Then
            lbl_RHS_HotRolled.Text = str_ColdFormed
        Else
            lbl_RHS_HotRolled.Text = str_HotFinished
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the CHS series handler, against MyCatalogueRHS and the RHS lists.
    ''' </summary>
    Private Sub lst_RHS_Serie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_RHS_Serie.SelectedIndexChanged
        Dim Profile As KeyValuePair(Of String, cls_Section)
        Dim ItemGamme As strucGamme

        If lst_RHS_Serie.SelectedItems.Count > 0 Then
            lst_RHS_Profile.Items.Clear()
            ItemGamme = Me.MyCatalogueRHS.Series.Item(lst_RHS_Serie.SelectedItems.Item(0))

            For Each Profile In ItemGamme.Profiles
                If Profile.Value.lSoftCompatible OrElse Not OptionsDataBase.lSoftLimited Then lst_RHS_Profile.Items.Add(Profile.Value.Etiquette)
            Next Profile

            Me.MySection.Gamme = lst_RHS_Serie.SelectedItems.Item(0)
            ' Raises lst_RHS_Profile_SelectedIndexChanged, so ShowRHS runs first. Nothing is
            ' selected if no profile passed the filter.
            If lst_RHS_Profile.Items.Count > 0 Then lst_RHS_Profile.SelectedIndex = 0

            ' Update the cold-formed for RHS - information
            Update_RHS_HotRolled(Me.MySection.Gamme)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ShowSHS for the RHS lists: no class check, and Add and OK share the expert-mode and
    ''' Tag rule.
    ''' </summary>
    Private Sub ShowRHS()
        Dim ImposedSteel As Boolean

        If lst_RHS_Serie.Items.Count > 0 AndAlso _
        lst_RHS_Serie.SelectedItems.Count > 0 AndAlso _
        lst_RHS_Profile.Items.Count > 0 AndAlso _
        lst_RHS_Profile.SelectedItems.Count > 0 Then
            MySection.Gamme = lst_RHS_Serie.SelectedItem
            MySection.Etiquette = lst_RHS_Profile.SelectedItem
            Call MySection.TransfertFromCatalogueRHS(MySection.Gamme, _
                                                 MySection.Etiquette, _
                                                 ImposedSteel)


            ' MAJ nuance / qualite / reduction
            MAJ_grid_Steel(HSSteelBase, MyCatalogueRHS.CorIndStd, _
                           OptionsDataBase.ChoiceSteel, MySection.AcierNew.Nuance, MySection.AcierNew.Qualite, MySection.AcierNew.Reduction)

            ' Proprietes / dessin
            FillProperties()
            img_Profile.Invalidate()

            ' activation
            btn_Add.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)

            ' visibility
            grid_Steel.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            img_ReductionCurve.Visible = Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            grid_Properties.Visible = True
            img_Profile.Visible = True
            chk_FyImposed.Visible = InformationMEMBER.lExpertMode
            rtxt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            txt_fy.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)
            lbl_fy_Unit.Visible = (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)

            ' activation bouton <OK>
            btn_OK.Enabled = (Not (InformationMEMBER.lExpertMode AndAlso chk_FyImposed.Checked)) OrElse (txt_fy.Tag = String.Empty)
        Else
            ' desactivation bouton <Add>
            btn_Add.Enabled = False

            ' rendre invisible grille
            grid_Steel.Visible = False
            img_ReductionCurve.Visible = False
            grid_Properties.Visible = False
            img_Profile.Visible = False
            chk_FyImposed.Visible = False
            rtxt_fy.Visible = False
            txt_fy.Visible = False
            lbl_fy_Unit.Visible = False
            ' As in the other Show routines, OK remains enabled when nothing is selected.
            btn_OK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads through ShowRHS on every profile selection change.
    ''' </summary>
    Private Sub lst_RHS_Profile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_RHS_Profile.SelectedIndexChanged
        Call ShowRHS()
    End Sub
#End Region

#End Region
End Class
