''' <summary>
''' Lets the user view, add, remove, rename, check and edit the ULS (ELU), SLS (ELS) and fire (ELF)
''' load combinations of tabMembers(indMemberEnCours) through three working lists. Those lists are
''' built when the form loads, and btn_OK_Click copies them back only when they differ from the
''' member's own. Load runs GestionLangue, InitaliseData and InitaliseWindow in that order. After
''' that, each change of selection in lst_Combinaisons redraws the detail rows and the formula, and
''' the edit handlers write into the shown entry. Handlers find the list from the tab index and
''' IsFIRECombination, and the entry from indCombinaisonEnCours, which is held at -1 while the list
''' box is rebuilt.
''' </summary>
Public Class frm_Combinaisons

    'Variable de classe
    Dim Bloc As New Dictionary(Of String, String)  'Dictionnaire contenant l'ensemble des messages affichés par la boite de dialogue
    ''' <summary>
    ''' Holds the error messages read from the #MESSAGEERREURS section of the language file.
    ''' GestionLangue fills it, and the validation handlers take their texts from it by key.
    ''' </summary>
    Dim BlocError As New Dictionary(Of String, String)
    ''' <summary>
    ''' Working list for the ELU tab. InitaliseData fills it from the member, and every edit on the
    ''' form goes into it. btn_OK_Click compares it with the member's list before writing it back,
    ''' and Cancel simply drops it.
    ''' </summary>
    Dim MyCombinaisonsELU As New List(Of cls_Combinaison)
    ''' <summary>
    ''' Working list for the serviceability entries. It is shown on tab 1 only when the member is
    ''' steel, because InitaliseWindow removes that page for other element types.
    ''' </summary>
    Dim MyCombinaisonsELS As New List(Of cls_Combinaison)
    ''' <summary>
    ''' Working list for the fire entries. It is shown only when Fire.lCalculation is set: on tab 2
    ''' for steel members, and on tab 1 otherwise, once the ELS page is gone.
    ''' </summary>
    Dim MyCombinaisonsELF As New List(Of cls_Combinaison)
    ''' <summary>
    ''' Index of the shown combination inside the list of the current tab; -1 means none. It is
    ''' forced to -1 while lst_Combinaisons is refilled, so lst_Combinaisons_ItemCheck stores
    ''' nothing during the rebuild.
    ''' </summary>
    Dim indCombinaisonEnCours As Integer
    ''' <summary>
    ''' Load-case indexes of the second and third variable loads of the shown combination.
    ''' lst_Combinaisons_SelectedIndexChanged sets them by using them as its For loop variables, and
    ''' the Q2/Q3 handlers reuse them to read or write the matching coefficient. They keep their
    ''' previous values when the member has too few load cases.
    ''' </summary>
    Dim LiveLoad1 As Integer = 0
    Dim LiveLoad2 As Integer = 0
    ''' <summary>
    ''' Counters used only to number new user combinations in btn_Add_Click. They start at the list
    ''' sizes and grow on each Add. Removing one entry does not lower them; they return to 0 only
    ''' when their list becomes empty.
    ''' </summary>
    Dim nbULSCombinations As Integer = 0
    Dim nbSLSCombinations As Integer = 0
    Dim nbFLSCombinations As Integer = 0

    ''' <summary>
    ''' Loads the form texts into Bloc and the error texts into BlocError, then applies them to the
    ''' controls. It must run before InitaliseWindow removes tab pages, since it addresses
    ''' TabPages(2) by index. A key missing from Bloc makes Item throw, which ends the whole Try at
    ''' that point, so the captions after it keep their designer text.
    ''' </summary>
    Private Sub GestionLangue()

        'Gestion de la langue

        Dim MyFile As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCOMBINAISONS")
        ' Both dictionaries are filled from sections of FileMEMBER.Langue before the Try, so the
        ' error message in the Catch can still be looked up.
        MyFile.CreationBloc(Bloc)
        Dim MyFileError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyFileError.CreationBloc(BlocError)

        'Application de la langue

        Try

            Me.Text = Bloc.Item("TITLE")
            Me.btn_OK.Text = Bloc.Item("OK")
            Me.btn_Cancel.Text = Bloc.Item("CANCEL")
            Me.btn_Add.Text = Bloc.Item("ADD")
            Me.btn_Remove.Text = Bloc.Item("REMOVE")
            Me.btn_Generate.Text = Bloc.Item("GENERATE")

            ' The captions are set by position (0 ELU, 1 ELS, 2 fire), which matches the pages
            ' only while none has been removed.
            Me.tab_Combinaisons.TabPages(0).Text = Bloc.Item("ELU")
            Me.tab_Combinaisons.TabPages(1).Text = Bloc.Item("ELS")
            Me.tab_Combinaisons.TabPages(2).Text = Bloc.Item("ELF")

            Me.tip_Combinaisons.SetToolTip(Me.btn_Generate, Bloc.Item("TIPGENERATE"))

        Catch ex As Exception
            ' One message covers any missing key; the form keeps loading after it is shown.
            MsgBox(BlocError.Item("LANGUE"), MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Generates combinations for a member that has none yet, then builds the three working lists
    ''' and the naming counters from the member's lists. With fire calculation off, only ELU and ELS
    ''' are counted, so fire entries alone do not prevent generation.
    ''' </summary>
    Private Sub InitaliseData()

        'Gestion des combinaisons

        If tabMembers(indMemberEnCours).Fire.lCalculation Then              'Calcul pour le feu

            ' With fire calculation on, all three lists must be empty to trigger generation; any
            ' single entry anywhere skips it.
            If tabMembers(indMemberEnCours).CombinaisonsELU.Count + tabMembers(indMemberEnCours).CombinaisonsELS.Count + tabMembers(indMemberEnCours).CombinaisonsELF.Count = 0 Then
                AutoGenerateEL(tabMembers(indMemberEnCours).CombinaisonsELU, tabMembers(indMemberEnCours).CombinaisonsELS, tabMembers(indMemberEnCours).CombinaisonsELF)
            End If
        Else

            If tabMembers(indMemberEnCours).CombinaisonsELU.Count + tabMembers(indMemberEnCours).CombinaisonsELS.Count = 0 Then
                AutoGenerateEL(tabMembers(indMemberEnCours).CombinaisonsELU, tabMembers(indMemberEnCours).CombinaisonsELS, tabMembers(indMemberEnCours).CombinaisonsELF)
            End If
        End If

        '$$$ Les variables d'objet (MyCombinaisonsELU, MyCombinaisonsELS et MyCombinaisonsELF) sont des variables temporaires de travail.

        'Gestion des combinaisons à l'ELU

        MyCombinaisonsELU.Clear()
        ' The working list receives new cls_Combinaison objects constructed from the stored ones,
        ' not the member's entries themselves, so btn_OK_Click has two sets to compare.
        For i As Integer = 0 To tabMembers(indMemberEnCours).CombinaisonsELU.Count - 1
            MyCombinaisonsELU.Add(New cls_Combinaison(tabMembers(indMemberEnCours).CombinaisonsELU.Item(i)))
        Next
        ' Starting the counter at the current count makes the next user entry take the following
        ' number. With 4 existing entries, the next Add ends its name with 05.
        nbULSCombinations = tabMembers(indMemberEnCours).CombinaisonsELU.Count   'Initialisation du compteur de combinaisons ULS

        'Gestion des combinaisons à l'ELS

        MyCombinaisonsELS.Clear()
        For j As Integer = 0 To tabMembers(indMemberEnCours).CombinaisonsELS.Count - 1
            MyCombinaisonsELS.Add(New cls_Combinaison(tabMembers(indMemberEnCours).CombinaisonsELS.Item(j)))
        Next
        nbSLSCombinations = tabMembers(indMemberEnCours).CombinaisonsELS.Count

        'Gestion des combinaisons Fire

        MyCombinaisonsELF.Clear()
        For j As Integer = 0 To tabMembers(indMemberEnCours).CombinaisonsELF.Count - 1
            MyCombinaisonsELF.Add(New cls_Combinaison(tabMembers(indMemberEnCours).CombinaisonsELF.Item(j)))
        Next
        nbFLSCombinations = tabMembers(indMemberEnCours).CombinaisonsELF.Count

    End Sub

    ''' <summary>
    ''' Tells whether the selected tab shows the fire list. For non-steel members InitaliseWindow
    ''' removes the ELS page, so the fire page moves from index 2 to index 1; for steel it stays at
    ''' 2. Index 0 is never removed and always shows ELU, which callers test before reaching this
    ''' function.
    ''' </summary>
    Private Function IsFIRECombination() As Boolean
        If (tab_Combinaisons.SelectedIndex = 1 AndAlso tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel) OrElse tab_Combinaisons.SelectedIndex = 2 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Selects the first entry and shows the rows common to every combination. Setting
    ''' SelectedIndex raises lst_Combinaisons_SelectedIndexChanged when the selection changes, and
    ''' that handler fills the rows and decides whether Q1 to Q3 appear, so those rows are not
    ''' touched here. Callers must have put at least one item in lst_Combinaisons first.
    ''' </summary>
    Private Sub AtLeastOneCombination()

        indCombinaisonEnCours = 0
        lst_Combinaisons.SelectedIndex = indCombinaisonEnCours

        tpanel_Name.Visible = True
        tpanel_Description.Visible = True
        tpanel_Coefficients.Visible = True
        tpanel_G.Visible = True
        tpanel_Combinaison.Visible = True
        btn_Remove.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides every detail row, including Q1 to Q3, and disables Remove, because btn_Remove_Click
    ''' indexes the current list with indCombinaisonEnCours and has no entry to act on.
    ''' </summary>
    Private Sub NoCombination()
        tpanel_Name.Visible = False
        tpanel_Description.Visible = False
        tpanel_Coefficients.Visible = False
        tpanel_G.Visible = False
        tpanel_Q1.Visible = False
        tpanel_Q2.Visible = False
        tpanel_Q3.Visible = False
        tpanel_Combinaison.Visible = False
        btn_Remove.Enabled = False
    End Sub

    ''' <summary>
    ''' Lists the ELU entries, since tab 0 is the one selected on opening, then removes the pages
    ''' the member does not use. The fire page (index 2) is removed before the ELS page (index 1).
    ''' In the other order, index 2 would no longer exist once the first page was gone.
    ''' </summary>
    Private Sub InitaliseWindow()

        hlp_Combinations.HelpNamespace = FileMEMBER.Help

        ' Held at -1 while items are added, so lst_Combinaisons_ItemCheck ignores any check event
        ' the fill may raise.
        indCombinaisonEnCours = -1

        'Remplissage du tableau des combinaisons ULS
        lst_Combinaisons.Items.Clear()

        For j As Integer = 0 To MyCombinaisonsELU.Count - 1
            ' The second argument sets each item's check box from IsChecked.
            lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(j).Name, MyCombinaisonsELU.Item(j).IsChecked)
        Next

        If MyCombinaisonsELU.Count > 0 Then
            AtLeastOneCombination()
        Else
            NoCombination()
        End If

        'Suppplémentation de l'ELS Fire dans Casafire

        If Not tabMembers(indMemberEnCours).Fire.lCalculation Then              'Calcul pour le feu
            ' Index 2 is still the fire page here, because no page has been removed yet.
            tab_Combinaisons.TabPages.RemoveAt(2)
        End If

        'Suppression de l'onglet ELS si l'élément est mixte
        If tabMembers(indMemberEnCours).ElementType <> Enum_ElementTypes.Steel Then
            ' Once this page is removed, a kept fire page sits at index 1, which IsFIRECombination
            ' relies on.
            tab_Combinaisons.TabPages.RemoveAt(1)
        End If

    End Sub

    ''' <summary>
    ''' The order matters. Bloc must be filled before the first selection draws labels from it, and
    ''' the working lists must exist before InitaliseWindow lists them and selects the first entry.
    ''' </summary>
    Private Sub frm_Combinaison_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GestionLangue()
        InitaliseData()
        InitaliseWindow()

    End Sub

    ''' <summary>
    ''' Writes the numeric formula into rtxt_Combinaison: the G coefficient, then "+coefficient
    ''' notation" for up to three variable loads whose coefficient is above zero. Text is appended
    ''' through SelectedText, so each SelectionColor applies only to the piece inserted after it.
    ''' The parameters LiveLoad1 and LiveLoad2 hide the fields of the same names, so the caller's
    ''' indexes are the ones used. Example: values 1.35 for G and 1.50 for a load noted Q give "1.35
    ''' G+1.50 Q".
    ''' </summary>
    Private Sub GestionCombinaison(ByVal LiveLoad0 As Integer, ByVal LiveLoad1 As Integer, ByVal LiveLoad2 As Integer)

        Dim ExistLoadCase1 As Boolean = False
        Dim ExistLoadCase2 As Boolean = False
        Dim ExistLoadCase3 As Boolean = False

        'Gestion de l'entête (partie fixe de la combinaison)

        rtxt_Combinaison.Text = String.Empty

        'Ajout de G dans la combinaison

        rtxt_Combinaison.SelectionCharOffset = -3
        ' Red marks the coefficients and black the symbols throughout the formula.
        rtxt_Combinaison.SelectionColor = Color.Red

        ' Index 0 always reads the ELU list. Any other tab goes through IsFIRECombination to
        ' choose between the fire and SLS lists, as everywhere else in the form.
        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0 : rtxt_Combinaison.SelectedText = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0), "0.00")
            Case Else : If IsFIRECombination() Then
                    rtxt_Combinaison.SelectedText = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0), "0.00")
                Else
                    rtxt_Combinaison.SelectedText = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), 0), "0.00")
                End If
        End Select

        rtxt_Combinaison.SelectionColor = Color.Black
        rtxt_Combinaison.SelectedText = " G"

        'Ajout de la première charge variable surcharge d'exploitation (Qrep)

        If tabMembers(indMemberEnCours).LoadCases.Count > 1 Then
            ' Load case 0 is the permanent load, so the first variable term needs at least two
            ' load cases; the second and third terms need three and four.
            Select Case Me.tab_Combinaisons.SelectedIndex
                ' Only a strictly positive coefficient adds the term, so a load set to 0.00 is
                ' left out of the formula.
                Case 0 : ExistLoadCase1 = (MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad0) > 0.0)
                Case Else : If IsFIRECombination() Then
                        ExistLoadCase1 = (MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad0) > 0.0)
                    Else
                        ExistLoadCase1 = (MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad0) > 0.0)
                    End If
            End Select

            If ExistLoadCase1 Then
                rtxt_Combinaison.SelectionColor = Color.Black
                rtxt_Combinaison.SelectedText = "+"
                rtxt_Combinaison.SelectionColor = Color.Red
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0 : rtxt_Combinaison.SelectedText = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad0), "0.00")
                    Case Else : If IsFIRECombination() Then
                            rtxt_Combinaison.SelectedText = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad0), "0.00")
                        Else
                            rtxt_Combinaison.SelectedText = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad0), "0.00")
                        End If
                End Select
                rtxt_Combinaison.SelectionColor = Color.Black
                ' The notation of the load case is printed after its coefficient, separated by a
                ' space.
                rtxt_Combinaison.SelectedText = " " & tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad0).Notation
            End If
        End If

        'Ajout de la deuxième charge variable surcharge d'exploitation (Fvent)

        If tabMembers(indMemberEnCours).LoadCases.Count > 2 Then
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : ExistLoadCase2 = MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0
                Case Else : If IsFIRECombination() Then
                        ExistLoadCase2 = (MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0)
                    Else
                        ExistLoadCase2 = (MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0)
                    End If
            End Select

            If ExistLoadCase2 Then
                rtxt_Combinaison.SelectionColor = Color.Black
                rtxt_Combinaison.SelectedText = "+"
                rtxt_Combinaison.SelectionColor = Color.Red

                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0 : rtxt_Combinaison.SelectedText = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1), "0.00")
                    Case Else : If IsFIRECombination() Then
                            rtxt_Combinaison.SelectedText = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1), "0.00")
                        Else
                            rtxt_Combinaison.SelectedText = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad1), "0.00")
                        End If
                End Select
                rtxt_Combinaison.SelectionColor = Color.Black
                rtxt_Combinaison.SelectedText = " " & tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad1).Notation

            End If

        End If

        'Ajout de la troisème charge variable surcharge d'exploitation (Fneige ou Ftempfix)

        If tabMembers(indMemberEnCours).LoadCases.Count > 3 Then
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : ExistLoadCase3 = MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0
                Case Else : If IsFIRECombination() Then
                        ExistLoadCase3 = (MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0)
                    Else
                        ExistLoadCase3 = (MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0)
                    End If
            End Select

            If ExistLoadCase3 Then
                rtxt_Combinaison.SelectionColor = Color.Black
                rtxt_Combinaison.SelectedText = "+"
                rtxt_Combinaison.SelectionColor = Color.Red
                ' Here index 2 is handled on its own and goes straight to coefELF, while index 1
                ' still asks IsFIRECombination. Both reach the fire list when the fire page is
                ' shown.
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0 : rtxt_Combinaison.SelectedText = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2), "0.00")
                    Case 1 : If IsFIRECombination() Then
                            rtxt_Combinaison.SelectedText = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2), "0.00")
                        Else
                            rtxt_Combinaison.SelectedText = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad2), "0.00")
                        End If
                    Case Else : rtxt_Combinaison.SelectedText = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2), "0.00")
                End Select
                rtxt_Combinaison.SelectionColor = Color.Black
                rtxt_Combinaison.SelectedText = " " & tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad2).Notation
            End If
        End If

        ' The flags are reused with another meaning. They now say whether each row exists at all,
        ' not whether its coefficient is positive, because the panel position depends on how many
        ' rows are shown.
        ExistLoadCase1 = tabMembers(indMemberEnCours).LoadCases.Count > 1
        ExistLoadCase2 = tabMembers(indMemberEnCours).LoadCases.Count > 2
        ExistLoadCase3 = tabMembers(indMemberEnCours).LoadCases.Count > 3

        ' CInt(True) is -1 in Visual Basic, so j is 1 plus the number of existing variable-load
        ' rows. With four load cases, j = 1 - (-3) = 4, and the panel goes four row heights below
        ' G less 4 pixels. With two load cases, j = 2.
        Dim j As Integer = 1 - (CInt(ExistLoadCase1) + CInt(ExistLoadCase2) + CInt(ExistLoadCase3))
        tpanel_Combinaison.Top = tpanel_G.Top + j * tpanel_G.Height - j
        tpanel_Combinaison.Left = tpanel_G.Left

    End Sub

    ''' <summary>
    ''' Redraws every detail row for the selected combination: name, description, the symbolic
    ''' coefficient line, G and up to three variable loads, then the numeric formula through
    ''' GestionCombinaison. Along the way it chooses LiveLoad1 and LiveLoad2, which the edit
    ''' handlers rely on afterwards. It needs Bloc loaded and must run after any change to the
    ''' selection or to the list contents.
    ''' </summary>
    Private Sub lst_Combinaisons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Combinaisons.SelectedIndexChanged

        ' Clearing the list raises this event with no items, and there is nothing to draw then.
        If lst_Combinaisons.Items.Count > 0 Then

            'Déclaration des fonts pour la construction de la combinaison avec les mots

            ' Created once per form and never disposed: the rich text boxes keep drawing with them.
            Static ARIAL9 As New Font("Arial", 9, FontStyle.Regular)
            Static SYMBOL10 As New Font("Symbol", 10, FontStyle.Regular)
            Static CarateristicsG As New Font("Arial", 6, FontStyle.Regular)
            Dim ExistLoadCase1, ExistLoadCase2, ExistLoadCase3 As Boolean

            ExistLoadCase1 = False
            ExistLoadCase2 = False
            ExistLoadCase3 = False

            'création des panels définissant les combinaisons

            If lst_Combinaisons.SelectedIndex > -1 Then indCombinaisonEnCours = lst_Combinaisons.SelectedIndex

            'Name (Remplissage du panel avec la valeur adéquate)

            lbl_Combinaison.BackColor = SystemColors.Window

            ' Labels are rewritten from Bloc on each redraw, and row backgrounds are reset to
            ' Window, which clears any highlight left by Combinaisons_Click.
            lbl_Name.Text = Bloc.Item("NAME")
            lbl_Name.BackColor = SystemColors.Window

            ' Writing txt_Name.Text raises txt_Name_TextChanged. The value equals the stored name,
            ' so that handler finds no change and does not rebuild the list.
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : txt_Name.Text = MyCombinaisonsELU.Item(indCombinaisonEnCours).Name
                Case Else : If IsFIRECombination() Then
                        txt_Name.Text = MyCombinaisonsELF.Item(indCombinaisonEnCours).Name
                    Else
                        txt_Name.Text = MyCombinaisonsELS.Item(indCombinaisonEnCours).Name
                    End If
            End Select

            'Description (Remplissage du panel avec la valeur adéquate)

            lbl_Description.Text = Bloc.Item("DESCRIPTION")
            lbl_Description.BackColor = SystemColors.Window

            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : txt_Description.Text = MyCombinaisonsELU.Item(indCombinaisonEnCours).Description
                Case Else : If IsFIRECombination() Then
                        txt_Description.Text = MyCombinaisonsELF.Item(indCombinaisonEnCours).Description
                    Else
                        txt_Description.Text = MyCombinaisonsELS.Item(indCombinaisonEnCours).Description
                    End If
            End Select

            'Coefficients

            lbl_Coefficients.BackColor = SystemColors.Window
            ' rtxt_Coefficients shows the general form of the formula with symbols. In the Symbol
            ' font, "g" draws a gamma and "Y" a psi, and the small Arial font with a negative
            ' SelectionCharOffset turns the following characters into a subscript. Only the ELU
            ' tab puts a gamma on G, with ",sup" or ",inf" taken from TypeOfG; any other TypeOfG
            ' adds no suffix.
            rtxt_Coefficients.Text = String.Empty
            If tab_Combinaisons.SelectedIndex = 0 Then
                rtxt_Coefficients.SelectionFont = SYMBOL10
                rtxt_Coefficients.SelectedText = "g"
                rtxt_Coefficients.SelectionFont = CarateristicsG
                rtxt_Coefficients.SelectionCharOffset = -3
                rtxt_Coefficients.SelectedText = "G"
                If MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG = Enum_TypeOfG.GSup Then rtxt_Coefficients.SelectedText = ",sup"
                If MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG = Enum_TypeOfG.Ginf Then rtxt_Coefficients.SelectedText = ",inf"
            End If
            ' Font and offset are reset before the letter G so that it sits on the baseline at
            ' normal size.
            rtxt_Coefficients.SelectionFont = ARIAL9
            rtxt_Coefficients.SelectionCharOffset = 0
            rtxt_Coefficients.SelectedText = "G"

            'Poids propre de l'élément

            rtxt_G.Text = String.Empty
            rtxt_G.BackColor = SystemColors.Window
            rtxt_G.SelectionFont = ARIAL9
            ' Load case 0 is treated as the permanent load G throughout this form, and its
            ' notation labels this row.
            rtxt_G.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(0).Notation & " : "
            If tab_Combinaisons.SelectedIndex = 0 Then
                rtxt_G.SelectionFont = SYMBOL10
                rtxt_G.SelectionCharOffset = 0
                rtxt_G.SelectedText = "g"
                rtxt_G.SelectionFont = CarateristicsG
                rtxt_G.SelectionCharOffset = -2
                rtxt_G.SelectedText = "G"
                If MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG = Enum_TypeOfG.GSup Then rtxt_G.SelectedText = ",sup"
                If MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG = Enum_TypeOfG.Ginf Then rtxt_G.SelectedText = ",inf"
                txt_G.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                txt_G.BackColor = SystemColors.Window
                txt_G.Text = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0), "0.00")
            ElseIf IsFIRECombination() Then
                txt_G.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                txt_G.BackColor = SystemColors.Window
                txt_G.Text = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0), "0.00")
            Else
                txt_G.ReadOnly = MyCombinaisonsELS.Item(indCombinaisonEnCours).IsAutoGenerated
                txt_G.BackColor = SystemColors.Window
                txt_G.Text = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), 0), "0.00")
            End If

            'Surcharge d'exploitation 1 et surcharge quasi-permanentes

            If tabMembers(indMemberEnCours).LoadCases.Count > 1 Then
                ' BasicLiveLoad is the load-case index of the leading variable load, and its
                ' coefficient is read from Coefficients at that index.
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0 : ExistLoadCase1 = (MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad)) > 0.0
                    Case Else : If IsFIRECombination() Then
                            ExistLoadCase1 = (MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad)) > 0.0
                        Else
                            ExistLoadCase1 = (MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad)) > 0.0
                        End If
                End Select

                rtxt_Q1.Text = String.Empty
                rtxt_Q1.BackColor = SystemColors.Window
                rtxt_Q1.SelectionFont = ARIAL9
                ' Each variable-load row appends "+" and its symbol to rtxt_Coefficients, so that
                ' line grows left to right in the same order as the rows.
                rtxt_Coefficients.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = "+"
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        rtxt_Q1.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad).Notation & " : "
                        rtxt_Q1.SelectionFont = SYMBOL10
                        rtxt_Q1.SelectionCharOffset = 0
                        rtxt_Q1.SelectedText = "g"
                        rtxt_Q1.SelectionFont = CarateristicsG
                        rtxt_Q1.SelectionCharOffset = -3
                        rtxt_Q1.SelectedText = "Q"
                        rtxt_Coefficients.SelectionFont = SYMBOL10
                        rtxt_Coefficients.SelectionCharOffset = 0
                        rtxt_Coefficients.SelectedText = "g"
                        rtxt_Coefficients.SelectionFont = CarateristicsG
                        rtxt_Coefficients.SelectionCharOffset = -3
                        rtxt_Coefficients.SelectedText = "Q"
                        rtxt_Coefficients.SelectionFont = ARIAL9
                        txt_Q1.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                        txt_Q1.BackColor = SystemColors.Window
                        txt_Q1.Text = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00")
                        rtxt_Coefficients.SelectionFont = ARIAL9
                        rtxt_Coefficients.SelectionCharOffset = 0
                        rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad).Notation
                    Case Else
                        If IsFIRECombination() Then
                            rtxt_Q1.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad).Notation & " : "
                            txt_Q1.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q1.BackColor = SystemColors.Window
                            txt_Q1.Text = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00")
                            rtxt_Q1.SelectionFont = SYMBOL10
                            rtxt_Q1.SelectionCharOffset = 0
                            rtxt_Q1.SelectedText = "Y"
                            rtxt_Q1.SelectionFont = CarateristicsG
                            rtxt_Q1.SelectionCharOffset = -3
                            ' FirePsi chooses the psi subscript. Psi11 writes "1," and Psi21
                            ' writes "2,", each followed by the BasicLiveLoad index, so Psi21 with
                            ' BasicLiveLoad 1 gives "2,1". Any other value writes no subscript.
                            Select Case MyCombinaisonsELF.Item(indCombinaisonEnCours).FirePsi
                                Case Enum_FirePsi.Psi11 : rtxt_Q1.SelectedText = "1," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                                Case Enum_FirePsi.Psi21 : rtxt_Q1.SelectedText = "2," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                            End Select
                            rtxt_Coefficients.SelectionFont = SYMBOL10
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = "Y"
                            rtxt_Coefficients.SelectionFont = CarateristicsG
                            rtxt_Coefficients.SelectionCharOffset = -3
                            Select Case MyCombinaisonsELF.Item(indCombinaisonEnCours).FirePsi
                                Case Enum_FirePsi.Psi11 : rtxt_Coefficients.SelectedText = "1," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                                Case Enum_FirePsi.Psi21 : rtxt_Coefficients.SelectedText = "2," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                            End Select
                            rtxt_Coefficients.SelectionFont = ARIAL9
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad).Notation
                        Else
                            ' For the SLS list no factor symbol is written, so the term in
                            ' rtxt_Coefficients is "+" followed by the notation alone.
                            rtxt_Q1.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad).Notation & " : "
                            txt_Q1.ReadOnly = MyCombinaisonsELS.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q1.BackColor = SystemColors.Window
                            txt_Q1.Text = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00")
                            rtxt_Coefficients.SelectionFont = ARIAL9
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad).Notation
                        End If
                End Select

            End If

            'Surcharges d'exploitation 2 et surcharges non-périodiques.

            If tabMembers(indMemberEnCours).LoadCases.Count > 2 Then

                ' LiveLoad1 becomes the lowest load-case index from 1 up that is not
                ' BasicLiveLoad. With load cases 0 to 3, BasicLiveLoad 1 gives LiveLoad1 = 2, and
                ' BasicLiveLoad 2 gives LiveLoad1 = 1. The field itself is the loop variable, so
                ' the result stays available to the other handlers.
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        For LiveLoad1 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            If LiveLoad1 <> MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad Then Exit For
                        Next
                        ExistLoadCase2 = MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0
                    Case Else
                        If IsFIRECombination() Then
                            For LiveLoad1 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad1 <> MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad Then Exit For
                            Next
                            ExistLoadCase2 = MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0
                        Else
                            For LiveLoad1 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad1 <> MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad Then Exit For
                            Next
                            ExistLoadCase2 = MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) > 0.0
                        End If
                End Select

                rtxt_Q2.Text = String.Empty
                rtxt_Q2.BackColor = SystemColors.Window
                rtxt_Q2.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = "+"

                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        rtxt_Q2.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad1).Notation & " : "
                        rtxt_Q2.SelectionFont = SYMBOL10
                        rtxt_Q2.SelectionCharOffset = 0
                        rtxt_Q2.SelectedText = "g"
                        rtxt_Q2.SelectionFont = CarateristicsG
                        rtxt_Q2.SelectionCharOffset = -3
                        rtxt_Q2.SelectedText = "Q"
                        rtxt_Coefficients.SelectionFont = SYMBOL10
                        rtxt_Coefficients.SelectionCharOffset = 0
                        rtxt_Coefficients.SelectedText = "g"
                        rtxt_Coefficients.SelectionFont = CarateristicsG
                        rtxt_Coefficients.SelectionCharOffset = -3
                        rtxt_Coefficients.SelectedText = "Q"

                        txt_Q2.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                        txt_Q2.BackColor = SystemColors.Window
                        txt_Q2.Text = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1), "0.00")

                    Case Else
                        If IsFIRECombination() Then

                            rtxt_Q2.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad1).Notation & " : "
                            txt_Q2.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q2.BackColor = SystemColors.Window
                            txt_Q2.Text = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1), "0.00")

                        Else

                            rtxt_Q2.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad1).Notation & " : "
                            txt_Q2.ReadOnly = MyCombinaisonsELS.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q2.BackColor = SystemColors.Window
                            txt_Q2.Text = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad1), "0.00")

                        End If
                End Select

                ' The psi subscript is "2," plus the index on the fire list and "0," plus the
                ' index otherwise, the ELU tab included. With LiveLoad1 = 2 outside fire this
                ' gives "0,2".
                rtxt_Q2.SelectionFont = SYMBOL10
                rtxt_Q2.SelectionCharOffset = 0
                rtxt_Q2.SelectedText = "Y"
                rtxt_Q2.SelectionFont = CarateristicsG
                rtxt_Q2.SelectionCharOffset = -3
                If IsFIRECombination() Then
                    rtxt_Q2.SelectedText = "2," & LiveLoad1
                Else
                    rtxt_Q2.SelectedText = "0," & LiveLoad1
                End If
                rtxt_Coefficients.SelectionFont = SYMBOL10
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = "Y"
                rtxt_Coefficients.SelectionFont = CarateristicsG
                rtxt_Coefficients.SelectionCharOffset = -3
                If IsFIRECombination() Then
                    rtxt_Coefficients.SelectedText = "2," & LiveLoad1
                Else
                    rtxt_Coefficients.SelectedText = "0," & LiveLoad1
                End If
                rtxt_Coefficients.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad1).Notation

            End If

            'Surcharges d'exploitation 3 et surcharges non-périodiques

            If tabMembers(indMemberEnCours).LoadCases.Count > 3 Then

                ' LiveLoad2 is the lowest index from 1 up that is neither BasicLiveLoad nor
                ' LiveLoad1. With load cases 0 to 3, BasicLiveLoad 2 and LiveLoad1 1, indexes 1
                ' and 2 are passed over and LiveLoad2 is 3.
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        For LiveLoad2 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            If LiveLoad2 <> MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad AndAlso LiveLoad1 <> LiveLoad2 Then Exit For
                        Next

                        ExistLoadCase3 = MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0
                    Case Else
                        If IsFIRECombination() Then
                            For LiveLoad2 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad2 <> MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad AndAlso LiveLoad1 <> LiveLoad2 Then Exit For
                            Next
                            ExistLoadCase3 = MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0
                        Else
                            For LiveLoad2 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad2 <> MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad AndAlso LiveLoad1 <> LiveLoad2 Then Exit For
                            Next
                            ExistLoadCase3 = MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) > 0.0
                        End If
                End Select

                rtxt_Q3.Text = String.Empty
                rtxt_Q3.SelectionFont = ARIAL9
                rtxt_Q3.BackColor = SystemColors.Window
                rtxt_Coefficients.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = "+"

                ' This row follows the Q2 layout, with LiveLoad2 in place of LiveLoad1.
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        rtxt_Q3.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad2).Notation & " : "
                        rtxt_Q3.SelectionFont = SYMBOL10
                        rtxt_Q3.SelectionCharOffset = 0
                        rtxt_Q3.SelectedText = "g"
                        rtxt_Q3.SelectionFont = CarateristicsG
                        rtxt_Q3.SelectionCharOffset = -3
                        rtxt_Q3.SelectedText = "Q"

                        txt_Q3.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                        txt_Q3.BackColor = SystemColors.Window
                        txt_Q3.Text = Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2), "0.00")


                        rtxt_Coefficients.SelectionFont = SYMBOL10
                        rtxt_Coefficients.SelectionCharOffset = 0
                        rtxt_Coefficients.SelectedText = "g"
                        rtxt_Coefficients.SelectionFont = CarateristicsG
                        rtxt_Coefficients.SelectionCharOffset = -3
                        rtxt_Coefficients.SelectedText = "Q"

                    Case Else
                        If IsFIRECombination() Then

                            rtxt_Q3.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad2).Notation & " : "
                            txt_Q3.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q3.BackColor = SystemColors.Window
                            txt_Q3.Text = Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2), "0.00")

                        Else

                            rtxt_Q3.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad2).Notation & " : "
                            txt_Q3.ReadOnly = MyCombinaisonsELS.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q3.BackColor = SystemColors.Window
                            txt_Q3.Text = Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad2), "0.00")

                        End If

                End Select

                rtxt_Q3.SelectionFont = SYMBOL10
                rtxt_Q3.SelectionCharOffset = 0
                rtxt_Q3.SelectedText = "Y"
                rtxt_Q3.SelectionFont = CarateristicsG
                rtxt_Q3.SelectionCharOffset = -3
                If IsFIRECombination() Then
                    rtxt_Q3.SelectedText = "2," & LiveLoad2
                Else
                    rtxt_Q3.SelectedText = "0," & LiveLoad2
                End If
                rtxt_Coefficients.SelectionFont = SYMBOL10
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = "Y"
                rtxt_Coefficients.SelectionFont = CarateristicsG
                rtxt_Coefficients.SelectionCharOffset = -3
                If IsFIRECombination() Then
                    rtxt_Coefficients.SelectedText = "2," & LiveLoad2
                Else
                    rtxt_Coefficients.SelectedText = "0," & LiveLoad2
                End If
                rtxt_Coefficients.SelectionFont = ARIAL9
                rtxt_Coefficients.SelectionCharOffset = 0
                rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases.Item(LiveLoad2).Notation

            End If

            ' From here the flags mean "row exists", as in GestionCombinaison, and they size the
            ' layout.
            ExistLoadCase2 = tabMembers(indMemberEnCours).LoadCases.Count > 2
            ExistLoadCase3 = tabMembers(indMemberEnCours).LoadCases.Count > 3

            ' Q1 is shown whatever the number of load cases, while Q2 and Q3 follow the row-exists
            ' flags.
            tpanel_Q1.Visible = True
            tpanel_Q2.Visible = ExistLoadCase2

            ' A True Boolean becomes -1 in arithmetic, so the multiplier is 1 plus the number of
            ' rows present. With four load cases it is 1 + 1 + 1 = 3, which puts Q3 three row
            ' heights under G less 3 pixels.
            tpanel_Q3.Top = tpanel_G.Top + (1 - ExistLoadCase2 - ExistLoadCase3) * tpanel_G.Height - (1 - ExistLoadCase2 - ExistLoadCase3)
            tpanel_Q3.Visible = ExistLoadCase3

            ' This call runs last so that the formula uses the LiveLoad1 and LiveLoad2 values just
            ' chosen.
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : GestionCombinaison(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                Case Else : If IsFIRECombination() Then
                        GestionCombinaison(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                    Else
                        GestionCombinaison(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                    End If
            End Select


        End If

    End Sub

    ''' <summary>
    ''' Highlights the clicked row and moves focus to its editor. Every row background is reset
    ''' first, so only one row stays highlighted. Tabbing into a coefficient box raises GotFocus,
    ''' which highlights its row the same way. Rows are matched through sender.Name by late binding.
    ''' The coefficient line and the formula have no editable box, so they send focus to btn_OK.
    ''' </summary>
    Private Sub Combinaisons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Name.Click, txt_Name.Click, lbl_Description.Click, txt_Description.Click, _
        lbl_Coefficients.Click, rtxt_Coefficients.Click, rtxt_G.Click, txt_G.Click, rtxt_Q1.Click, txt_Q1.Click, rtxt_Q2.Click, txt_Q2.Click, rtxt_Q3.Click, txt_Q3.Click, _
        lbl_Combinaison.Click, rtxt_Combinaison.Click, txt_G.GotFocus, txt_Q1.GotFocus, txt_Q2.GotFocus, txt_Q3.GotFocus

        lbl_Name.BackColor = SystemColors.Window
        lbl_Description.BackColor = SystemColors.Window
        lbl_Coefficients.BackColor = SystemColors.Window
        rtxt_G.BackColor = SystemColors.Window
        rtxt_Q1.BackColor = SystemColors.Window
        rtxt_Q2.BackColor = SystemColors.Window
        rtxt_Q3.BackColor = SystemColors.Window
        lbl_Combinaison.BackColor = SystemColors.Window

        Select Case sender.Name
            Case lbl_Name.Name, txt_Name.Name
                lbl_Name.BackColor = SystemColors.ActiveCaption
                txt_Name.Focus()
                txt_Name.SelectAll()
            Case lbl_Description.Name, txt_Description.Name
                lbl_Description.BackColor = SystemColors.ActiveCaption
                txt_Description.Focus()
                txt_Description.SelectAll()
            Case lbl_Coefficients.Name, rtxt_Coefficients.Name
                lbl_Coefficients.BackColor = SystemColors.ActiveCaption
                btn_OK.Focus()
            Case rtxt_G.Name, txt_G.Name
                rtxt_G.BackColor = SystemColors.ActiveCaption
                txt_G.Focus()
                txt_G.SelectAll()
            Case rtxt_Q1.Name, txt_Q1.Name
                rtxt_Q1.BackColor = SystemColors.ActiveCaption
                txt_Q1.Focus()
                txt_Q1.SelectAll()
            Case rtxt_Q2.Name, txt_Q2.Name
                rtxt_Q2.BackColor = SystemColors.ActiveCaption
                txt_Q2.Focus()
                txt_Q2.SelectAll()
            Case rtxt_Q3.Name, txt_Q3.Name
                rtxt_Q3.BackColor = SystemColors.ActiveCaption
                txt_Q3.Focus()
                txt_Q3.SelectAll()
            Case lbl_Combinaison.Name, rtxt_Combinaison.Name
                lbl_Combinaison.BackColor = SystemColors.ActiveCaption
                btn_OK.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the edited name against the other entries of the same list and against blank input. A
    ''' valid name is stored, and the list box is refreshed so the new text shows. The entry being
    ''' edited is skipped in the duplicate scan, so keeping its own name is not a clash.
    ''' </summary>
    Private Sub txt_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Name.TextChanged

        Dim ExistCombinaison As Boolean = False
        Dim ExistIsNotSpace As Boolean = False

        Dim ListeEnCours As List(Of cls_Combinaison) = MyCombinaisonsELU
        If Me.tab_Combinaisons.SelectedIndex <> 0 Then
            If IsFIRECombination() Then
                ListeEnCours = MyCombinaisonsELF
            Else
                ListeEnCours = MyCombinaisonsELS
            End If
        End If

        For j As Integer = 0 To ListeEnCours.Count - 1
            If j <> indCombinaisonEnCours AndAlso Me.txt_Name.Text = ListeEnCours.Item(j).Name Then
                ExistCombinaison = True
                Exit For
            End If
        Next

        ' Scans for any character other than a space. A name made only of spaces, such as "   ",
        ' leaves ExistIsNotSpace False and is rejected below; tabs or other whitespace count as
        ' content.
        For j As Integer = 0 To Me.txt_Name.Text.Length - 1
            If Me.txt_Name.Text.Substring(j, 1) <> " " Then
                ExistIsNotSpace = True
                Exit For
            End If
        Next

        If ExistCombinaison Then
            'Si l'utilisateur à saisie un numéro identique déjà attribué dans la session courante
            sender.ForeColor = ColorError
            err_Combinaisons.SetError(sender, BlocError.Item("ERRNOTATION"))
            btn_OK.Enabled = False
            ' CheckDataAllOK reads this ERROR Tag, so OK stays disabled until the box is valid
            ' again.
            sender.Tag = "ERROR"

        ElseIf Me.txt_Name.Text = String.Empty OrElse Not ExistIsNotSpace Then
            'Si l'utilisteur a saisie un combinaison vide ou ne comprennat que des espaces
            sender.ForeColor = ColorError
            err_Combinaisons.SetError(sender, BlocError.Item("ERRNOTATIONEMPTY"))
            btn_OK.Enabled = False
            sender.Tag = "ERROR"

        Else
            'Pas d'erreur
            sender.ForeColor = ColorOK
            err_Combinaisons.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            Dim Modified As Boolean
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : Modified = (MyCombinaisonsELU.Item(indCombinaisonEnCours).Name <> txt_Name.Text)
                    If Modified Then
                        MyCombinaisonsELU.Item(indCombinaisonEnCours).Name = txt_Name.Text
                    End If
                Case Else : If IsFIRECombination() Then
                        Modified = (MyCombinaisonsELF.Item(indCombinaisonEnCours).Name <> txt_Name.Text)
                        If Modified Then
                            MyCombinaisonsELF.Item(indCombinaisonEnCours).Name = txt_Name.Text
                        End If
                    Else
                        Modified = (MyCombinaisonsELS.Item(indCombinaisonEnCours).Name <> txt_Name.Text)
                        If Modified Then
                            MyCombinaisonsELS.Item(indCombinaisonEnCours).Name = txt_Name.Text
                        End If
                    End If
            End Select

            ' When the name changed, the list box is rebuilt so the item text matches. The index
            ' is saved in Rappel and held at -1 during the rebuild. Restoring SelectedIndex then
            ' sets it again through lst_Combinaisons_SelectedIndexChanged, which also redraws the
            ' rows.
            If Modified Then
                Dim Rappel As Integer = indCombinaisonEnCours
                indCombinaisonEnCours = -1

                'Remplissage du tableau des combinaisons
                lst_Combinaisons.Items.Clear()
                Select Case Me.tab_Combinaisons.SelectedIndex
                    Case 0
                        For j As Integer = 0 To MyCombinaisonsELU.Count - 1
                            lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(j).Name, MyCombinaisonsELU.Item(j).IsChecked)
                        Next
                    Case Else
                        If IsFIRECombination() Then
                            For j As Integer = 0 To MyCombinaisonsELF.Count - 1
                                lst_Combinaisons.Items.Add(MyCombinaisonsELF.Item(j).Name, MyCombinaisonsELF.Item(j).IsChecked)
                            Next
                        Else
                            For j As Integer = 0 To MyCombinaisonsELS.Count - 1
                                lst_Combinaisons.Items.Add(MyCombinaisonsELS.Item(j).Name, MyCombinaisonsELS.Item(j).IsChecked)
                            Next
                        End If
                End Select

                lst_Combinaisons.SelectedIndex = Rappel

            End If


        End If

        ' OK is recomputed at the end, even on the error paths, so a valid name cannot re-enable
        ' it while a coefficient box still holds an error.
        btn_OK.Enabled = CheckDataAllOK()
    End Sub

    ''' <summary>
    ''' Lists the entries of the newly selected tab and selects the first one, or hides the detail
    ''' rows when that list is empty. The index is reset first because a position from the previous
    ''' tab may not exist in the new list.
    ''' </summary>
    Private Sub tab_Combinaisons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Combinaisons.SelectedIndexChanged

        indCombinaisonEnCours = -1

        'Remplissage du tableau des combinaisons
        lst_Combinaisons.Items.Clear()
        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0
                For i As Integer = 0 To MyCombinaisonsELU.Count - 1
                    lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(i).Name, MyCombinaisonsELU.Item(i).IsChecked)
                Next
            Case Else
                If IsFIRECombination() Then
                    For j As Integer = 0 To MyCombinaisonsELF.Count - 1
                        lst_Combinaisons.Items.Add(MyCombinaisonsELF.Item(j).Name, MyCombinaisonsELF.Item(j).IsChecked)
                    Next
                Else
                    For k As Integer = 0 To MyCombinaisonsELS.Count - 1
                        lst_Combinaisons.Items.Add(MyCombinaisonsELS.Item(k).Name, MyCombinaisonsELS.Item(k).IsChecked)
                    Next
                End If
        End Select

        If lst_Combinaisons.Items.Count > 0 Then
            indCombinaisonEnCours = 0
            AtLeastOneCombination()
        Else
            NoCombination()
        End If

    End Sub

    ''' <summary>
    ''' Rewrites one coefficient box from the stored combination, with two decimals. The load-case
    ''' index depends on the box: 0 for G, BasicLiveLoad for Q1, and the LiveLoad1 and LiveLoad2
    ''' fields for Q2 and Q3. A value of 1.5 is shown as "1.50". The new text raises TextChanged,
    ''' which parses it again.
    ''' </summary>
    Private Sub txt_GQ1Q2Q3_ShowValues(ByVal sender As Object)
        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0
                Select Case sender.Name
                    Case txt_G.Name : Me.txt_G.Text = CStr(Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0), "0.00"))
                    Case txt_Q1.Name : txt_Q1.Text = CStr(Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00"))
                    Case txt_Q2.Name : txt_Q2.Text = CStr(Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1), "0.00"))
                    Case txt_Q3.Name : txt_Q3.Text = CStr(Format(coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2), "0.00"))
                End Select
            Case Else
                If IsFIRECombination() Then
                    Select Case sender.Name
                        Case txt_G.Name : Me.txt_G.Text = CStr(Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0), "0.00"))
                        Case txt_Q1.Name : txt_Q1.Text = CStr(Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00"))
                        Case txt_Q2.Name : txt_Q2.Text = CStr(Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1), "0.00"))
                        Case txt_Q3.Name : txt_Q3.Text = CStr(Format(coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2), "0.00"))
                    End Select
                Else
                    Select Case sender.Name
                        Case txt_G.Name : Me.txt_G.Text = CStr(Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), 0), "0.00"))
                        Case txt_Q1.Name : txt_Q1.Text = CStr(Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad), "0.00"))
                        Case txt_Q2.Name : txt_Q2.Text = CStr(Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad1), "0.00"))
                        Case txt_Q3.Name : txt_Q3.Text = CStr(Format(coefELS(tabMembers(indMemberEnCours), MyCombinaisonsELS.Item(indCombinaisonEnCours), LiveLoad2), "0.00"))
                    End Select
                End If
        End Select
    End Sub

    ''' <summary>
    ''' OK is allowed only while none of the name and coefficient boxes carries a non-empty Tag. The
    ''' handlers set "ERROR" on bad input and String.Empty once it is corrected.
    ''' </summary>
    Private Function CheckDataAllOK() As Boolean

        If txt_Name.Tag <> String.Empty Then Return False
        If txt_G.Tag <> String.Empty Then Return False
        If txt_Q1.Tag <> String.Empty Then Return False
        If txt_Q2.Tag <> String.Empty Then Return False
        If txt_Q3.Tag <> String.Empty Then Return False

        Return True

    End Function

    Private Sub txt_GQ1Q2Q3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_G.TextChanged, txt_Q1.TextChanged, txt_Q2.TextChanged, txt_Q3.TextChanged

        If sender.ReadOnly Then Exit Sub
        Dim Result As Integer
        Dim ValDouble As Double
        Dim FlagError As Boolean = False

        ' A non-zero Result means ValideSaisieTextBox rejected the text; otherwise ValDouble holds
        ' the parsed number. The If below relies on the Integer converting to Boolean, with 0 as
        ' False.
        Result = ValideSaisieTextBox(sender.Text, True, True, 0.0, True, True, 2.0, False, ValDouble)

        If Result Then

            sender.ForeColor = ColorError
            ' GestionErreurTextBox shows the matching message on err_Combinaisons. The stored
            ' coefficient is left as it was, so the formula keeps the last accepted value.
            GestionErreurTextBox(sender, err_Combinaisons, 0.0, True, True, 2.0, True, True, 1.0, FlagError, "Psi", BlocError.Item("ERRVALEUR"), BlocError.Item("ERRVALNUM"), BlocError.Item("ERRVALHLIM"), String.Empty)
            sender.Tag = "ERROR"
            btn_OK.Enabled = False

        Else

            ' The index used for each box is 0 for G, BasicLiveLoad for Q1, and LiveLoad1 and
            ' LiveLoad2 for Q2 and Q3, the same indexes chosen when the combination was drawn.
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0
                    Select Case sender.Name
                        Case txt_G.Name : MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(0) = ValDouble
                        Case txt_Q1.Name : MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad) = ValDouble
                        Case txt_Q2.Name : MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) = ValDouble
                        Case txt_Q3.Name : MyCombinaisonsELU.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) = ValDouble
                    End Select
                Case Else
                    If IsFIRECombination() Then
                        Select Case sender.Name
                            Case txt_G.Name : MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(0) = ValDouble
                            Case txt_Q1.Name : MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad) = ValDouble
                            Case txt_Q2.Name : MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) = ValDouble
                            Case txt_Q3.Name : MyCombinaisonsELF.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) = ValDouble
                        End Select
                    Else
                        Select Case sender.Name
                            Case txt_G.Name : MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(0) = ValDouble
                            Case txt_Q1.Name : MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad) = ValDouble
                            Case txt_Q2.Name : MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad1) = ValDouble
                            Case txt_Q3.Name : MyCombinaisonsELS.Item(indCombinaisonEnCours).Coefficients(LiveLoad2) = ValDouble
                        End Select
                    End If
            End Select

            sender.ForeColor = ColorOK
            err_Combinaisons.SetError(sender, String.Empty)
            sender.Tag = String.Empty

            ' The formula is redrawn after storing, so it shows the new value at once.
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : GestionCombinaison(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                Case Else : If IsFIRECombination() Then
                        GestionCombinaison(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                    Else
                        GestionCombinaison(MyCombinaisonsELS.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                    End If
            End Select

        End If

        btn_OK.Enabled = CheckDataAllOK()

    End Sub

    ''' <summary>
    ''' Stores the description as typed, with no validation. It also runs when a redraw loads the
    ''' text, and then writes back the value just read.
    ''' </summary>
    Private Sub txt_Description_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Description.TextChanged
        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0 : MyCombinaisonsELU.Item(indCombinaisonEnCours).Description = CType(sender.Text, String)
            Case Else : If IsFIRECombination() Then
                    MyCombinaisonsELF.Item(indCombinaisonEnCours).Description = CType(sender.Text, String)
                Else
                    MyCombinaisonsELS.Item(indCombinaisonEnCours).Description = CType(sender.Text, String)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter reformats the value only when the box holds no error; otherwise the typed text stays
    ''' for the user to correct.
    ''' </summary>
    Private Sub txt_GQ1Q2Q3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_G.KeyPress, txt_Q1.KeyPress, txt_Q2.KeyPress, txt_Q3.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If sender.Tag = String.Empty Then
                txt_GQ1Q2Q3_ShowValues(sender)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box reformats it the same way, again only when its Tag is empty.
    ''' </summary>
    Private Sub txt_GQ1Q2Q3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_G.LostFocus, txt_Q1.LostFocus, txt_Q2.LostFocus, txt_Q3.LostFocus
        If sender.Tag = String.Empty Then
            txt_GQ1Q2Q3_ShowValues(sender)
        End If
    End Sub


    ''' <summary>
    ''' Stores a check-box change into the combination at indCombinaisonEnCours. e.NewValue gives
    ''' the state being applied, since the item has not changed yet when this event fires. The
    ''' statement assigns the result of the comparison, so IsChecked becomes True only for
    ''' CheckState.Checked. Nothing is stored while the index is -1.
    ''' </summary>
    Private Sub lst_Combinaisons_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lst_Combinaisons.ItemCheck
        If indCombinaisonEnCours > -1 Then
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0 : MyCombinaisonsELU.Item(indCombinaisonEnCours).IsChecked = e.NewValue = CheckState.Checked
                Case Else : If IsFIRECombination() Then
                        MyCombinaisonsELF.Item(indCombinaisonEnCours).IsChecked = e.NewValue = CheckState.Checked
                    Else
                        MyCombinaisonsELS.Item(indCombinaisonEnCours).IsChecked = e.NewValue = CheckState.Checked
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Closes without copying anything from the working lists back to the member.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sorts the differences into two kinds before writing back. Modified covers a change in count,
    ''' coefficient array length or values, IsChecked or BasicLiveLoad. NameModified covers a change
    ''' to Name or Description alone. Either kind triggers the write-back, and only Modified clears
    ''' the computed results further down.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        'Mise à jour des combinaisons
        'Attention: il ne faut modifier la structure des combinaisons seulement dans le cas où des changements sont effectuées, car
        'cela change l'état des membres ! Si, par inadvertance, l'utilisateur appelle la fenêtre des combinaisons et change un espace
        'ou rappuie sur Auto-Generate et s'il ne sauvegarde pas ses changements (avec l'icône disquette), ces combinaisons bien que
        'identiques ont effacé les valeurs du membre stockés dans le répertoire 

        Dim Modified As Boolean = False
        Dim NameModified As Boolean = False

        'Gestion des modifications apporté aux combinaisons ELU

        If MyCombinaisonsELU.Count <> tabMembers(indMemberEnCours).CombinaisonsELU.Count Then
            'Une combinaison a été créée ou supprimée
            Modified = True
        Else
            'Verification si la structure de la combinaison est modifié
            For j As Integer = 0 To MyCombinaisonsELU.Count - 1
                ' Arrays of different length count as a structural change without comparing
                ' values, which also keeps the element loop below within range.
                If tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).Coefficients.GetUpperBound(0) <> MyCombinaisonsELU.Item(j).Coefficients.GetUpperBound(0) Then
                    Modified = True
                    Exit For
                Else
                    For i As Integer = 0 To MyCombinaisonsELU.Item(j).Coefficients.GetUpperBound(0)
                        If tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).Coefficients(i) <> MyCombinaisonsELU.Item(j).Coefficients(i) Then
                            Modified = True
                            Exit For
                        End If
                    Next
                End If
                ' IsChecked and BasicLiveLoad are compared only when the coefficients matched, and
                ' a difference here also counts as structural.
                If Not Modified Then
                    If tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).IsChecked <> MyCombinaisonsELU.Item(j).IsChecked _
                     OrElse tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).BasicLiveLoad <> MyCombinaisonsELU.Item(j).BasicLiveLoad Then
                        Modified = True
                        Exit For
                    End If
                End If
            Next
            'Veriffication si le nom ou la description de la combinaison a été changé
            For j As Integer = 0 To MyCombinaisonsELU.Count - 1
                ' Names and descriptions are compared only when the counts match. A difference
                ' here never sets Modified.
                If tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).Name <> MyCombinaisonsELU.Item(j).Name _
                 OrElse tabMembers(indMemberEnCours).CombinaisonsELU.Item(j).Description <> MyCombinaisonsELU.Item(j).Description Then
                    NameModified = True
                    Exit For
                End If
            Next
        End If

        'Gestion des modifications apporté aux combinaisons ELS

        If Not Modified Then
            ' The ELS and fire lists are compared only while no structural change has been found,
            ' since one is enough to trigger the full write-back and its side effects.
            If MyCombinaisonsELS.Count <> tabMembers(indMemberEnCours).CombinaisonsELS.Count Then
                'Une combinaison a été créée ou supprimée
                Modified = True
            Else
                'Verification si la structure de la combinaison est modifié
                For j As Integer = 0 To MyCombinaisonsELS.Count - 1
                    If tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).Coefficients.GetUpperBound(0) <> MyCombinaisonsELS.Item(j).Coefficients.GetUpperBound(0) Then
                        Modified = True
                        Exit For
                    Else
                        For i As Integer = 0 To MyCombinaisonsELS.Item(j).Coefficients.GetUpperBound(0)
                            If tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).Coefficients(i) <> MyCombinaisonsELS.Item(j).Coefficients(i) Then
                                Modified = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not Modified Then
                        If tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).IsChecked <> MyCombinaisonsELS.Item(j).IsChecked _
                         OrElse tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).BasicLiveLoad <> MyCombinaisonsELS.Item(j).BasicLiveLoad Then
                            Modified = True
                            Exit For
                        End If
                    End If
                Next

                'Veriffication si le nom ou la description de la combinaison a été changé
                If Not NameModified Then
                    ' A NameModified already found in an earlier list skips this scan.
                    For j As Integer = 0 To MyCombinaisonsELS.Count - 1
                        If tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).Name <> MyCombinaisonsELS.Item(j).Name _
                         OrElse tabMembers(indMemberEnCours).CombinaisonsELS.Item(j).Description <> MyCombinaisonsELS.Item(j).Description Then
                            NameModified = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        'Gestion des modifications apporté aux combinaisons FIRE
        If Not Modified Then
            If MyCombinaisonsELF.Count <> tabMembers(indMemberEnCours).CombinaisonsELF.Count Then
                'Une combinaison a été créée ou supprimée
                Modified = True
            Else
                'Verification si la structure de la combinaison est modifié
                For j As Integer = 0 To MyCombinaisonsELF.Count - 1
                    If tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).Coefficients.GetUpperBound(0) <> MyCombinaisonsELF.Item(j).Coefficients.GetUpperBound(0) Then
                        Modified = True
                        Exit For
                    Else
                        For i As Integer = 0 To MyCombinaisonsELF.Item(j).Coefficients.GetUpperBound(0)
                            If tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).Coefficients(i) <> MyCombinaisonsELF.Item(j).Coefficients(i) Then
                                Modified = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not Modified Then
                        If tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).IsChecked <> MyCombinaisonsELF.Item(j).IsChecked _
                         OrElse tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).BasicLiveLoad <> MyCombinaisonsELF.Item(j).BasicLiveLoad Then
                            Modified = True
                            Exit For
                        End If
                    End If
                Next

                'Veriffication si le nom ou la description de la combinaison a été changé
                If Not NameModified Then
                    For j As Integer = 0 To MyCombinaisonsELF.Count - 1
                        If tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).Name <> MyCombinaisonsELF.Item(j).Name _
                         OrElse tabMembers(indMemberEnCours).CombinaisonsELF.Item(j).Description <> MyCombinaisonsELF.Item(j).Description Then
                            NameModified = True
                            Exit For
                        End If
                    Next
                End If

            End If

        End If


        If Modified OrElse NameModified Then

            'Mise à jour du membre
            tabMembers(indMemberEnCours).IsModified()

            ' All three member lists are replaced together, even if only one differs, by new
            ' cls_Combinaison objects built from the working ones.
            tabMembers(indMemberEnCours).CombinaisonsELU.Clear()
            For j As Integer = 0 To MyCombinaisonsELU.Count - 1
                tabMembers(indMemberEnCours).CombinaisonsELU.Add(New cls_Combinaison(MyCombinaisonsELU.Item(j)))
            Next


            tabMembers(indMemberEnCours).CombinaisonsELS.Clear()
            For j As Integer = 0 To MyCombinaisonsELS.Count - 1
                tabMembers(indMemberEnCours).CombinaisonsELS.Add(New cls_Combinaison(MyCombinaisonsELS.Item(j)))
            Next

            tabMembers(indMemberEnCours).CombinaisonsELF.Clear()
            For j As Integer = 0 To MyCombinaisonsELF.Count - 1
                tabMembers(indMemberEnCours).CombinaisonsELF.Add(New cls_Combinaison(MyCombinaisonsELF.Item(j)))
            Next

            ' indNDCProfile is reset for any change. The composite-section result and each
            ' selected profile's verification state are cleared only for structural changes; a new
            ' name or description alone keeps them.
            tabMembers(indMemberEnCours).indNDCProfile = -1
            If Modified Then
                tabMembers(indMemberEnCours).CompositeSection.lCalculated = False
                'Gestion des états de vérification des profilés en cas de modification du nombre ou du type de combinaison
                For j As Integer = 0 To tabMembers(indMemberEnCours).SelectedProfiles.Count - 1
                    tabMembers(indMemberEnCours).SelectedProfiles.Item(j).VerifiedState = Enum_VerifiedState.NoVerified
                Next
            End If

        End If

        ' Counts checked combinations across all three lists. With none checked, a warning is
        ' shown, but the form still closes and the changes are kept.
        Dim Comptage As Integer = 0

        For j As Integer = 0 To MyCombinaisonsELU.Count - 1
            If MyCombinaisonsELU.Item(j).IsChecked Then Comptage += 1
        Next

        For j As Integer = 0 To MyCombinaisonsELS.Count - 1
            If MyCombinaisonsELS.Item(j).IsChecked Then Comptage += 1
        Next

        For j As Integer = 0 To MyCombinaisonsELF.Count - 1
            If MyCombinaisonsELF.Item(j).IsChecked Then Comptage += 1
        Next

        If Comptage = 0 Then MsgBox(Bloc.Item("NOCOMBINATION"), MsgBoxStyle.Critical, Me.Text)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the shown combination from its working list and from
    ''' lst_Combinaisons, and selects a neighbour. Setting the selection afterwards redraws the rows
    ''' through lst_Combinaisons_SelectedIndexChanged.
    ''' </summary>
    Private Sub btn_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remove.Click

        ' frm_MsgBoxYesNo is reached by its class name, so its caption and question are set before
        ' each ShowDialog.
        frm_MsgBoxYesNo.Text = Me.Text

        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0 : frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Bloc.Item("MESSAGEREMOVE") & " " & MyCombinaisonsELU.Item(indCombinaisonEnCours).Name & " ?"
            Case Else : If IsFIRECombination() Then
                    frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Bloc.Item("MESSAGEREMOVE") & " " & MyCombinaisonsELF.Item(indCombinaisonEnCours).Name & " ?"
                Else
                    frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Bloc.Item("MESSAGEREMOVE") & " " & MyCombinaisonsELS.Item(indCombinaisonEnCours).Name & " ?"
                End If
        End Select

        If frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            ' The old position is kept because indCombinaisonEnCours may change below, while the
            ' list box item to delete is still at that position.
            Dim SaveIndCombinaisonEnCours As Integer = indCombinaisonEnCours

            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0
                    ' Removing index 0 of three entries keeps index 0, which now holds the former
                    ' second entry. Removing index 2 of three leaves Count 2, equal to the old
                    ' index, so the new last entry, index 1, is chosen. An emptied list sets -1,
                    ' hides the rows and resets the naming counter.
                    MyCombinaisonsELU.RemoveAt(indCombinaisonEnCours)
                    If MyCombinaisonsELU.Count = 0 Then
                        indCombinaisonEnCours = -1
                        NoCombination()
                        nbULSCombinations = 0
                    ElseIf indCombinaisonEnCours = MyCombinaisonsELU.Count Then
                        indCombinaisonEnCours = MyCombinaisonsELU.Count - 1
                    End If

                Case Else
                    If IsFIRECombination() Then
                        MyCombinaisonsELF.RemoveAt(indCombinaisonEnCours)
                        If MyCombinaisonsELF.Count = 0 Then
                            indCombinaisonEnCours = -1
                            NoCombination()
                            nbFLSCombinations = 0
                        ElseIf SaveIndCombinaisonEnCours = MyCombinaisonsELF.Count Then
                            indCombinaisonEnCours = MyCombinaisonsELF.Count - 1
                        End If
                    Else
                        MyCombinaisonsELS.RemoveAt(indCombinaisonEnCours)
                        If MyCombinaisonsELS.Count = 0 Then
                            indCombinaisonEnCours = -1
                            NoCombination()
                            nbSLSCombinations = 0
                        ElseIf SaveIndCombinaisonEnCours = MyCombinaisonsELS.Count Then
                            indCombinaisonEnCours = MyCombinaisonsELS.Count - 1
                        End If
                    End If
            End Select

            'suppresion de la combinaison à l'écran
            lst_Combinaisons.Items.RemoveAt(SaveIndCombinaisonEnCours)
            ' With -1 the list is empty, so no selection is made.
            If indCombinaisonEnCours > -1 Then
                lst_Combinaisons.SelectedIndex = indCombinaisonEnCours
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates a user combination on the current tab, with one coefficient per load case, each set
    ''' to 1.0, appends it checked, and selects it. The name is the COMBULS, COMBSLS or COMBFLS
    ''' text, then the counter padded to two digits, then " (User)": counter 7 gives 07, counter 12
    ''' gives 12. Fire entries start with FirePsi Psi11, the others with None.
    ''' </summary>
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click

        ' An upper bound of LoadCases.Count - 1 gives one element per load case, with G at index
        ' 0.
        Dim Coefficients(tabMembers(indMemberEnCours).LoadCases.Count - 1) As Double

        For j As Integer = 0 To Coefficients.GetUpperBound(0) : Coefficients(j) = 1.0 : Next
        Select Case Me.tab_Combinaisons.SelectedIndex
            Case 0
                nbULSCombinations += 1       'Incrémentation du nombre de combinaisons ULS
                Dim ComBloc As cls_Combinaison

                If nbULSCombinations >= 10 Then
                    ComBloc = New cls_Combinaison(Bloc.Item("COMBULS") & nbULSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.None)
                Else
                    ComBloc = New cls_Combinaison(Bloc.Item("COMBULS") & "0" & nbULSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.None)
                End If

                MyCombinaisonsELU.Add(ComBloc)
                ' Held at -1 while the item is added, so ItemCheck does not store into whichever
                ' entry was shown before.
                indCombinaisonEnCours = -1
                lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(MyCombinaisonsELU.Count - 1).Name, True)
                indCombinaisonEnCours = MyCombinaisonsELU.Count - 1
            Case Else
                If IsFIRECombination() Then

                    nbFLSCombinations += 1
                    Dim ComBloc As cls_Combinaison
                    If nbFLSCombinations >= 10 Then
                        ComBloc = New cls_Combinaison(Bloc.Item("COMBFLS") & nbFLSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.Psi11)
                    Else
                        ComBloc = New cls_Combinaison(Bloc.Item("COMBFLS") & "0" & nbFLSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.Psi11)
                    End If

                    MyCombinaisonsELF.Add(ComBloc)
                    indCombinaisonEnCours = -1
                    lst_Combinaisons.Items.Add(MyCombinaisonsELF.Item(MyCombinaisonsELF.Count - 1).Name, True)
                    indCombinaisonEnCours = MyCombinaisonsELF.Count - 1

                Else

                    nbSLSCombinations += 1       'Incrémentation du nombre de combinaisons SLS
                    Dim ComBloc As cls_Combinaison
                    If nbSLSCombinations >= 10 Then
                        ComBloc = New cls_Combinaison(Bloc.Item("COMBSLS") & nbSLSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.None)
                    Else
                        ComBloc = New cls_Combinaison(Bloc.Item("COMBSLS") & "0" & nbSLSCombinations & " (User)", String.Empty, Enum_TypeOfG.G, 1, Coefficients, False, Enum_FirePsi.None)
                    End If

                    MyCombinaisonsELS.Add(ComBloc)
                    indCombinaisonEnCours = -1
                    lst_Combinaisons.Items.Add(MyCombinaisonsELS.Item(MyCombinaisonsELS.Count - 1).Name, True)
                    indCombinaisonEnCours = MyCombinaisonsELS.Count - 1

                End If
        End Select

        ' The first entry of an empty list needs the detail rows shown and Remove enabled again,
        ' since NoCombination had turned them off.
        If indCombinaisonEnCours = 0 Then AtLeastOneCombination()
        ' Setting SelectedIndex draws the new entry through lst_Combinaisons_SelectedIndexChanged.
        lst_Combinaisons.SelectedIndex = indCombinaisonEnCours

    End Sub

    Private Sub btn_Generate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Generate.Click

        'Génération automatique de certaines combinaisons prédéterminées

        Dim ExistAutoGenerate As Boolean = False
        Dim j, k, l, m, n, o As Integer

        For j = 0 To MyCombinaisonsELU.Count - 1
            'Existence de combinaisons autogénérés à l'ELU
            If MyCombinaisonsELU.Item(j).IsAutoGenerated Then
                ExistAutoGenerate = True
                Exit For
            End If
        Next

        If Not ExistAutoGenerate Then
            'Pas déjà trouvé de combinaisons autogénérés
            For k = 0 To MyCombinaisonsELS.Count - 1
                'Existence de combinaisons autogénérés à l'ELS
                If MyCombinaisonsELS.Item(k).IsAutoGenerated Then
                    ExistAutoGenerate = True
                    Exit For
                End If
            Next
        End If

        If Not ExistAutoGenerate Then
            'Pas déjà trouvé de combinaisons autogénérés
            For l = 0 To MyCombinaisonsELF.Count - 1
                'Existence de combinaisons autogénérés au feu
                If MyCombinaisonsELF.Item(l).IsAutoGenerated Then
                    ExistAutoGenerate = True
                    Exit For
                End If
            Next
        End If

        If ExistAutoGenerate Then
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = Bloc.Item("MESSAGEGENERATE") & " ?"
        End If

        ' OrElse short-circuits, so the dialog is shown only when ExistAutoGenerate is True.
        If Not ExistAutoGenerate OrElse frm_MsgBoxYesNo.ShowDialog = Windows.Forms.DialogResult.Yes Then

            'Genération des combinaisons par inversion du tableau: de n à 0 pour que la suppression des
            'combinaisons existante s'effectue sans effet.
            For m = MyCombinaisonsELU.Count - 1 To 0 Step -1
                If MyCombinaisonsELU.Item(m).IsAutoGenerated Then MyCombinaisonsELU.RemoveAt(m)
            Next

            For n = MyCombinaisonsELS.Count - 1 To 0 Step -1
                If MyCombinaisonsELS.Item(n).IsAutoGenerated Then MyCombinaisonsELS.RemoveAt(n)
            Next

            For o = MyCombinaisonsELF.Count - 1 To 0 Step -1
                If MyCombinaisonsELF.Item(o).IsAutoGenerated Then MyCombinaisonsELF.RemoveAt(o)
            Next

            Dim GenELU As New List(Of cls_Combinaison), GenELS As New List(Of cls_Combinaison), GenELF As New List(Of cls_Combinaison)
            ' The set is generated into new lists so it can be appended after the user entries
            ' kept above.
            AutoGenerateEL(GenELU, GenELS, GenELF)
            MyCombinaisonsELU.AddRange(GenELU) : MyCombinaisonsELS.AddRange(GenELS) : MyCombinaisonsELF.AddRange(GenELF)

            'Remplissage du tableau des combinaisons
            indCombinaisonEnCours = -1
            ' Only the current tab's list is shown again; the other lists are shown when their tab
            ' is selected.
            lst_Combinaisons.Items.Clear()

            Select Case tab_Combinaisons.SelectedIndex
                Case 0
                    For j = 0 To MyCombinaisonsELU.Count - 1
                        lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(j).Name, MyCombinaisonsELU.Item(j).IsChecked)
                    Next
                Case Else
                    If IsFIRECombination() Then
                        For j = 0 To MyCombinaisonsELF.Count - 1
                            lst_Combinaisons.Items.Add(MyCombinaisonsELF.Item(j).Name, MyCombinaisonsELF.Item(j).IsChecked)
                        Next
                    Else
                        For j = 0 To MyCombinaisonsELS.Count - 1
                            lst_Combinaisons.Items.Add(MyCombinaisonsELS.Item(j).Name, MyCombinaisonsELS.Item(j).IsChecked)
                        Next
                    End If
            End Select

            If lst_Combinaisons.Items.Count > 0 Then AtLeastOneCombination()

        End If

    End Sub

End Class
