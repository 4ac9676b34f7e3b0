' Sets up the profile calculation form when it loads and fills its lists, grids and combo from the
' catalogue and the current member. On load, the code builds the profile-type list, makes the
' form's own collections from the current member's selected profiles and dimension catalogue,
' applies translated texts from the language file, then initialises each panel and selects the
' rolled type. The grid and combo fillers read shared form state such as Catalogue, ListeNuance,
' MySection, tab_Contents and indMemberEnCours, so those must be set before they run.
' InitialiseDefault must run before GestionLangue, because GestionLangue overwrites list items by
' position.
Option Explicit On

Partial Public Class frm_Calculation
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables (champs)"
#End Region

#Region "Initialisations"

    ''' <summary>
    ''' Initialisation des valeurs par défaut 
    ''' </summary>
    Private Sub InitialiseDefault()
        ' TypeOfProfile
        lst_TypeOfProfile.Items.Clear()
        ' Rolled is always item 0; the two welded entries at indices 1 and 2 exist only in the
        ' ELNEVIK version, which GestionLangue checks again before renaming them.
        lst_TypeOfProfile.Items.Add("Rolled")
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
            lst_TypeOfProfile.Items.Add("Welded (in Catalogue)")
            lst_TypeOfProfile.Items.Add("Welded (by Dimensions)")
        End If

        ' Geometry Welded by Dimensions
        lbl_PRSDimensions_Hw_Unit.Text = tabLengthUnits(2)
        ' All five welded dimensions share the unit at index 2 of tabLengthUnits, the same unit
        ' FillProperties shows for Bf, Tf, Hw, Tw and Rc.
        lbl_PRSDimensions_Bf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tw_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Tf_Unit.Text = tabLengthUnits(2)
        lbl_PRSDimensions_Rc_Unit.Text = tabLengthUnits(2)

    End Sub

    ''' <summary>
    ''' Gestion des langues
    ''' </summary>
    Private Sub GestionLangue()

        ' One dictionary serves both language blocks in turn and is emptied in each Finally.
        Dim MyDico As New Dictionary(Of String, String)
        Dim MyReader As cls_LinesOfFile


        '
        ' Lecture de la langue
        '
        MyReader = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATION")
        MyReader.CreationBloc(MyDico)
        ' Keys are read in order, so a missing key raises an exception and leaves every later text
        ' in this block with its previous value.
        Try
            Me.Text = MyDico("TITLE")
            btn_Cancel.Text = MyDico("CANCEL")

            Me.tip_Calculation.SetToolTip(btn_Add, MyDico("ADD"))
            Me.tip_Calculation.SetToolTip(btn_Remove, MyDico("REMOVE"))

            grp_Rolled.Text = MyDico("GRPROLLED")

            Me.grp_TypeOfProfile.Text = MyDico("TYPEOFPROFILE")
            ' Items are replaced by index, which only works because InitialiseDefault has already
            ' added them; otherwise the index would be out of range.
            Me.lst_TypeOfProfile.Items(0) = MyDico("ROLLED")
            If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Then
                Me.lst_TypeOfProfile.Items(1) = MyDico("WELDED") & " " & MyDico("CATALOGUE")
                Me.lst_TypeOfProfile.Items(2) = MyDico("WELDED") & " " & MyDico("DIMENSIONS")
            End If
            Me.btn_PRSDimensions_Remove.Text = MyDico("BTNREMOVE")

            lbl_Rolled_Serie.Text = MyDico("SERIE")
            lbl_Rolled_Number.Text = MyDico("NUMBER")
            grp_Rolled_SteelGrade.Text = MyDico("GRADE")
            grp_SelectedProfiles.Text = MyDico("GRPSELECTED")

            grp_PRSDimensions_Geometry.Text = MyDico("GEOMETRY")
            grp_PRSDimensions_SteelGrade.Text = MyDico("GRADE")
            tip_Calculation.SetToolTip(Me.btn_PRSDimensions_Add, MyDico("ADD"))
            tip_Calculation.SetToolTip(btn_PRSDimensions_Remove, MyDico("REMOVE"))
            ' Each RichTextBox label is drawn as a subscript: the text is cleared, the main letter
            ' is written, then the offset is lowered by 3 pixels so the second letter sits below
            ' the baseline.
            rtxt_PRSDimensions_bf.Text = String.Empty
            rtxt_PRSDimensions_bf.SelectedText = "b"
            rtxt_PRSDimensions_bf.SelectionCharOffset = -3
            rtxt_PRSDimensions_bf.SelectedText = "f"
            rtxt_PRSDimensions_tf.Text = String.Empty
            rtxt_PRSDimensions_tf.SelectedText = "t"
            rtxt_PRSDimensions_tf.SelectionCharOffset = -3
            rtxt_PRSDimensions_tf.SelectedText = "f"
            rtxt_PRSDimensions_Hw.Text = String.Empty
            rtxt_PRSDimensions_Hw.SelectedText = "h"
            rtxt_PRSDimensions_Hw.SelectionCharOffset = -3
            rtxt_PRSDimensions_Hw.SelectedText = "w"
            rtxt_PRSDimensions_tw.Text = String.Empty
            rtxt_PRSDimensions_tw.SelectedText = "t"
            rtxt_PRSDimensions_tw.SelectionCharOffset = -3
            rtxt_PRSDimensions_tw.SelectedText = "w"

            ' Columns 0 to 3 of the selected-profiles grid are name, grade, weight and criteria;
            ' the weight unit is fixed text, not translated.
            grid_SelectedProfiles.Columns(0).HeaderText = MyDico("NAME")
            grid_SelectedProfiles.Columns(1).HeaderText = MyDico("GRADE")
            grid_SelectedProfiles.Columns(2).HeaderText = MyDico("WEIGHT") & " (kg/m)"
            grid_SelectedProfiles.Columns(3).HeaderText = MyDico("CRITERIA")

            btn_Verify.Text = MyDico("BTNVERIFY")
            btn_CalculationSheet.Text = MyDico("BTNSHEET")
            btn_Remove.Text = MyDico("BTNREMOVE")
            btn_RemoveAll.Text = MyDico("BTNREMOVEALL")

            tip_Calculation.SetToolTip(btn_Verify, MyDico("VERIFY"))

            ' Indices 0 to 2 of VerifiedState hold the not verified, satisfied and not satisfied
            ' captions.
            VerifiedState(0) = MyDico("NOVERIFIED")
            VerifiedState(1) = MyDico("SATISFIED")
            VerifiedState(2) = MyDico("NOSATISFIED")

            ' Only entries 0, 2, 3 and 9 get translated text here; FillProperties uses each entry
            ' as a row label and shows entries 3 and 9 as bold headers.
            tab_Contents(0) = MyDico("NAME")
            tab_Contents(2) = MyDico("GRADE")
            tab_Contents(3) = MyDico("GEOMETRY")
            tab_Contents(9) = MyDico("PROPERTIES")

            grp_PRSCatalogue.Text = MyDico("GRPPRS") & " " & MyDico("CATALOGUE")
            lbl_PRSCatalogue_Serie.Text = MyDico("SERIE")
            lbl_PRSCatalogue_Profile.Text = MyDico("PROFILE")
            grp_PRSCatalogue_SteelGrade.Text = MyDico("GRADE")

            grp_PRSDimensions.Text = MyDico("GRPPRS") & " " & MyDico("DIMENSIONS")
            lbl_PRSDimensions_Profile.Text = MyDico("PROFILE")

            str_Exist = MyDico("EXIST")
            str_Remove = MyDico("MSGREMOVE")

            msg_NoCombination = MyDico("NOCOMBINATION")

        Catch ex As Exception
            ' The message is fixed English because the translated texts could not be read.
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Clearing here lets the error-message block be read into an empty dictionary.
            MyDico.Clear()
        End Try

        '
        ' Lecture des messages d'erreurs
        '
        MyReader = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyReader.CreationBloc(MyDico)
        ' A failure here shows an error box. A missing key leaves that string and the ones after it
        ' unchanged.
        Try
            str_ERRVALEUR = MyDico("ERRVALEUR")
            str_ERRVALNUM = MyDico("ERRVALNUM")
            str_ERRVALHLIM = MyDico("ERRVALHLIM")
        Catch ex As Exception
            MsgBox("Error in reading the language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        Finally
            MyDico.Clear()
        End Try


    End Sub

    ''' <summary>
    ''' Remplissage des profilés d'une gamme de profilés dans un grid
    ''' </summary>
    Private Sub FillProfiles(ByRef MyGrid As DataGridView, ByVal MyGamme As String)

        ' iLig counts rows added so far, so the row just added has index iLig - 1.
        Dim iLig As Integer = 0

        MyGrid.Rows.Clear()

        ' Rows follow the enumeration order of the series' section dictionary; a series name
        ' missing from Catalogue throws.
        For Each item As KeyValuePair(Of String, cls_Section) In Catalogue(MyGamme)
            MyGrid.Rows.Add()
            iLig += 1
            MyGrid.Rows(iLig - 1).Height = ROWHEIGHT
            MyGrid(0, iLig - 1).Value = item.Value.Etiquette

            ' indHI = 1 marks a HISTAR section; any other value leaves column 1 empty.
            If item.Value.indHI = 1 Then
                MyGrid(1, iLig - 1).Value = "HISTAR©"
            Else
                MyGrid(1, iLig - 1).Value = String.Empty
            End If

        Next

    End Sub

    ''' <summary>
    ''' Remplissage du combo avec les nuances d'aciers éventuellement sélectionnées
    ''' </summary>
    Private Sub FillSteelGrade(ByVal IsHiStar As Boolean, ByVal indSelected As Short)

        Dim i As Integer

        cmb_SteelGrade.Items.Clear()

        ' Grades at indices 0 and 1 never get the HISTAR suffix; with four grades and IsHiStar
        ' true, items 2 and 3 read "<grade> HISTAR©".
        For i = 0 To ListeNuance.GetUpperBound(0)
            If IsHiStar AndAlso i >= 2 Then
                cmb_SteelGrade.Items.Add(ListeNuance(i) & " HISTAR©")
            Else
                cmb_SteelGrade.Items.Add(ListeNuance(i))
            End If
        Next

        ' The check box is only cleared here, never set; when IsHiStar is true its state is left
        ' as it is.
        If IsHiStar = False Then
            chk_HiStar.Checked = False
        End If

        ' indSelected must be -1 or a valid combo index; setting it raises SelectedIndexChanged.
        cmb_SteelGrade.SelectedIndex = indSelected

    End Sub


    ''' <summary>
    ''' Remplissage des propriétés
    ''' </summary>
    Private Sub FillProperties()
        Dim iLig As Integer
        Dim MyString As String
        grid_Properties.Rows.Clear()

        ' One row per tab_Contents entry; the Select Case maps each index to a property, and an
        ' index above 21 gets its label with an empty value.
        For i As Integer = 0 To tab_Contents.GetUpperBound(0)
            grid_Properties.Rows.Add()
            ' The row just added is the last one, so its index is Count - 1.
            iLig = grid_Properties.Rows.Count - 1
            grid_Properties.Rows(iLig).Height = ROWHEIGHT
            grid_Properties(0, iLig).Value = tab_Contents(i)
            MyString = String.Empty


            Select Case i

                Case 0
                    '
                    ' Name
                    '
                    MyString = MySection.Etiquette

                ' Nothing is shown when no profile type is selected.
                Case 1
                    '
                    ' Type Of Profile
                    '
                    MyString = CType(lst_TypeOfProfile.SelectedItem, String)


                Case 2
                    '
                    ' Grade
                    '
                    MyString = ListeNuance(MySection.indNuance)
                    If MySection.IsHiStar Then
                        MyString += " HISTAR©"
                    End If


                ' Header rows (3 and 9) only get a bold label and keep an empty value.
                Case 3
                    '
                    ' 0 : Geometry
                    '
                    grid_Properties(0, iLig).Style.Font = FontBold


                Case 4
                    '
                    ' Bf
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(2) & "]"
                    ' Dimensions are multiplied by 1000 and shown with one decimal: Bf = 0.3
                    ' becomes "300.0".
                    MyString = Format(MySection.Bf * 1000, "0.0")


                Case 5
                    '
                    ' Tf
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(2) & "]"
                    MyString = Format(MySection.Tf * 1000, "0.0")


                Case 6
                    '
                    ' Hw
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(2) & "]"
                    MyString = Format(MySection.Hw * 1000, "0.0")


                Case 7
                    '
                    ' Tw
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(2) & "]"
                    MyString = Format(MySection.Tw * 1000, "0.0")


                Case 8
                    '
                    ' Rc
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(2) & "]"
                    MyString = Format(MySection.Rc * 1000, "0.0")


                Case 9
                    '
                    ' 0 : Properties
                    '
                    grid_Properties(0, iLig).Style.Font = FontBold


                Case 10
                    '
                    ' Mass
                    '
                    grid_Properties(0, iLig).Value &= " [kg/m]"
                    ' Mass per metre is Area times RHOACIER, shown with two decimals.
                    MyString = Format(MySection.Area * RHOACIER, "0.00")


                Case 11
                    '
                    ' Area
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^2]"
                    ' GetStringInUnit formats the value according to the variable kind; the label
                    ' shows the unit at index 1 of tabLengthUnits raised to the matching power.
                    MyString = GetStringInUnit(MySection.Area, Enum_TypeOfVariable.Surface, False)


                Case 12
                    '
                    ' Avy
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^2]"
                    MyString = GetStringInUnit(MySection.Avy, Enum_TypeOfVariable.Surface, False)


                Case 13
                    '
                    ' Avz
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^2]"
                    ' Avz depends on the Eta factor of the current member, so indMemberEnCours
                    ' must point to a valid member.
                    MyString = GetStringInUnit(MySection.Avz(tabMembers(indMemberEnCours).ECFactors.Eta), Enum_TypeOfVariable.Surface, False)


                Case 14
                    '
                    ' Iyy
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^4]"
                    MyString = GetStringInUnit(MySection.Iyy, Enum_TypeOfVariable.InertiaCM4, False)


                Case 15
                    '
                    ' Izz
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^4]"
                    MyString = GetStringInUnit(MySection.Izz, Enum_TypeOfVariable.InertiaCM4, False)


                Case 16
                    '
                    ' Wel.yy
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False)


                Case 17
                    '
                    ' Wel.zz
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Welz, Enum_TypeOfVariable.InertiaModulusCM3, False)


                Case 18
                    '
                    ' Wpl.yy
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False)


                Case 19
                    '
                    ' Wpl.zz
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^3]"
                    MyString = GetStringInUnit(MySection.Wplz, Enum_TypeOfVariable.InertiaModulusCM3, False)


                Case 20
                    '
                    ' It
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^4]"
                    MyString = GetStringInUnit(MySection.It, Enum_TypeOfVariable.InertiaCM4, False)


                Case 21
                    '
                    ' Iw
                    '
                    grid_Properties(0, iLig).Value &= " [" & tabLengthUnits(1) & "^6]"
                    MyString = GetStringInUnit(MySection.Iw, Enum_TypeOfVariable.InertiaCM6, False)
            End Select

            ' Column 1 is written for every row, so header rows get an empty value.
            grid_Properties(1, iLig).Value = MyString

        Next

        ' Clears the default selection so no row appears highlighted.
        grid_Properties.ClearSelection()

        ' The grid is sized to hold as many whole rows as fit above the image, minus an 18-pixel
        ' margin, capped at the row count, plus 3. Example: image at Y 400, grid at Y 100 and
        ' ROWHEIGHT 20 give floor(282/20) = 14 rows; with 22 rows this is 14*20+3 = 283.
        grid_Properties.Height = CInt(Math.Min(Math.Floor((img_Profile.Location.Y - grid_Properties.Location.Y - 18) / ROWHEIGHT), grid_Properties.RowCount) * ROWHEIGHT + 3)
        ' Redraws the profile image after the properties change.
        img_Profile.Invalidate()


    End Sub

    ''' <summary>
    '''  Initialisation des données chiffrées sur les panneaux de données
    ''' </summary>
    Private Sub TransfertData()

        Dim i As Integer
        Dim item As KeyValuePair(Of String, cls_Section)

        ' Each selected profile is added to the form's list through the cls_Section constructor
        ' that takes a section, not as the member's own instance.
        MySelectedProfiles.Clear()
        For i = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
            MySelectedProfiles.Add(New cls_Section(tabMembers(indMemberEnCours).SelectedProfiles(i)))
        Next

        MyCataloguePRSDimensions.Clear()
        ' Keys of the member's dimension catalogue are kept, and each value is built the same way.
        For Each item In tabMembers(indMemberEnCours).CataloguePRSDimensions
            MyCataloguePRSDimensions.Add(item.Key, New cls_Section(item.Value))
        Next

        MyindNDCProfile = tabMembers(indMemberEnCours).indNDCProfile

    End Sub


    Private Sub frm_Calculation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must come before GestionLangue, which renames the profile-type items by index.
        InitialiseDefault()
        ' The working collections are filled before the panel initialisers below run.
        TransfertData()
        GestionLangue()
        hlp_Calculation.HelpNamespace = FileMEMBER.Help


        ' Initialisation du Rolled
        Initialise_Rolled()

        ' Initialisation du PRS Dimensions
        Initialise_PRSDimensions()

        ' Initialisation du PRS Catalogue
        Initialise_PRSCatalogue()


        ' Rolled
        lst_TypeOfProfile.SelectedIndex = 0

        ' Selected Profiles
        Initialise_SelectedProfiles()

        ' Raffraichir l'image
        img_Profile.Invalidate()

    End Sub

    ''' <summary>
    ''' Initialiser la liste des profils nationaux
    ''' </summary>
    Private Sub Initialise_Rolled()

        ' Remplir la liste des Séries de profilés nationaux
        lst_Rolled_Serie.Items.Clear()
        ' The series list takes the keys of Catalogue in enumeration order.
        For Each item In Catalogue
            lst_Rolled_Serie.Items.Add(item.Key)
        Next
        ' Throws if Catalogue is empty; selecting raises SelectedIndexChanged on the series list.
        lst_Rolled_Serie.SelectedIndex = 0

    End Sub

#End Region

End Class
