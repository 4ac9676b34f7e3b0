' Dialog for reviewing the load combinations of the current member, tabMembers(indMemberEnCours),
' and ticking which ones are selected. It has an ELU tab and, when fire calculation is on, an ELF
' tab. On load it reads the UI texts, passes the member's combination lists to AutoGenerateEL,
' builds working objects from them in MyCombinaisonsELU and MyCombinaisonsELF, and lists the
' checked ones. Selecting an entry maps it back to a collection index in indCombinaisonEnCours and
' redraws the coefficient rows and both formula texts. Ticking changes only the working objects,
' and btn_OK_Click copies their IsSelected flags back onto the member's lists by index.
Imports System.Windows.Forms
Public Class frm_CombinaisonsNDC
    'Données membres de la classe
    Private Bloc As New Dictionary(Of String, String)
    ''' <summary>
    ''' Bloc holds the form's texts and BlocError the error messages, both read by key such as
    ''' TITLE, NAME or LANGUE. Bloc is read again by the selection handler, so it must be filled
    ''' before any selection.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String)

    ''' <summary>
    ''' Built in InitaliseData in the same order as tabMembers(indMemberEnCours).CombinaisonsELU.
    ''' btn_OK_Click relies on that index-for-index match when writing IsSelected back.
    ''' </summary>
    Private MyCombinaisonsELU As New List(Of cls_Combinaison)
    ''' <summary>
    ''' ELF counterpart of MyCombinaisonsELU, in the same order as the member's CombinaisonsELF.
    ''' </summary>
    Private MyCombinaisonsELF As New List(Of cls_Combinaison)

    ''' <summary>
    ''' Index into MyCombinaisonsELU or MyCombinaisonsELF, whichever the active tab uses, of the
    ''' combination shown; it is not the list position. It is -1 while no combination is resolved,
    ''' which makes lst_Combinaisons_ItemCheck ignore checks.
    ''' </summary>
    Private indCombinaisonEnCours As Integer

    'Modification de la cmbinaison
    Private LiveLoad1 As Integer = 0
    ''' <summary>
    ''' LiveLoad1 and LiveLoad2 are the load case indices shown in the Q2 and Q3 rows. The selection
    ''' handler sets them, and GestionCombinaison and txt_GQ1Q2Q3_ShowValues reuse them, so they
    ''' keep the values of the last selection. They stay 0 until a member with more than two or
    ''' three load cases is shown.
    ''' </summary>
    Private LiveLoad2 As Integer = 0

    ''' <summary>
    ''' Sizes of the member's ELU and ELF lists at the time the working objects were built.
    ''' </summary>
    Private nbULSCombinations As Integer = 0
    Private nbFLSCombinations As Integer = 0

#Region "Sub et Fonctions de l'IHM"
    ''' <summary>
    ''' Loads two sections of the language file into Bloc and BlocError, then sets the captions.
    ''' Dictionary.Item throws KeyNotFoundException for a missing key, and the Catch turns that into
    ''' the LANGUE message box, leaving the remaining captions unset.
    ''' </summary>
    Private Sub GestionLangue()
        'Association Bloc-Langue
        Dim fileLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCOMBINAISONS")
        fileLangue.CreationBloc(Bloc)
        Dim fileLangueError As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        fileLangueError.CreationBloc(BlocError)

        Try
            'Titre de la fenêtre
            Me.Text = Bloc.Item("TITLE")

            'Boutons
            btn_OK.Text = Bloc.Item("OK")
            btn_Cancel.Text = Bloc.Item("CANCEL")

            'Titre des onglets
            tab_Combinaisons.TabPages(0).Text = Bloc.Item("ELU")
            ' Page 0 is ELU and page 1 is ELF; InitaliseWindow removes page 1 when fire
            ' calculation is off.
            tab_Combinaisons.TabPages(1).Text = Bloc.Item("ELF")

        Catch ex As Exception
            MsgBox(BlocError.Item("LANGUE"), MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before InitaliseWindow, which fills the list from the working objects. A new
    ''' cls_Combinaison is built from each original, so the dialog can tick these objects and
    ''' btn_OK_Click can compare them with the originals.
    ''' </summary>
    Private Sub InitaliseData()
        'Rappatriement des combinaisons
        With tabMembers(indMemberEnCours)
            ' Called before the working objects are built, so they reflect whatever AutoGenerateEL
            ' leaves in the three lists.
            AutoGenerateEL(.CombinaisonsELU, .CombinaisonsELS, .CombinaisonsELF)

            'Duplication des objets "combinaison"
            MyCombinaisonsELU.Clear()
            For i As Integer = 0 To .CombinaisonsELU.Count - 1
                MyCombinaisonsELU.Add(New cls_Combinaison(.CombinaisonsELU.Item(i)))
            Next
            nbULSCombinations = .CombinaisonsELU.Count

            MyCombinaisonsELF.Clear()
            For i As Integer = 0 To .CombinaisonsELF.Count - 1
                MyCombinaisonsELF.Add(New cls_Combinaison(.CombinaisonsELF.Item(i)))
            Next
            nbFLSCombinations = .CombinaisonsELF.Count

        End With
    End Sub

    ''' <summary>
    ''' Shows the detail panels and selects the first entry, which raises
    ''' lst_Combinaisons_SelectedIndexChanged to fill them. The Q1 to Q3 panels are left to that
    ''' handler, which sets their visibility from the load case count.
    ''' </summary>
    Private Sub AtLeastOneCombination()
        ' The handler ignores index -1, so clearing first makes assigning 0 a real change; the
        ' refresh then runs even if item 0 was already selected.
        lst_Combinaisons.ClearSelected()
        lst_Combinaisons.SelectedIndex = 0

        tpanel_Name.Visible = True
        tpanel_Description.Visible = True
        tpanel_Coefficients.Visible = True

        tpanel_G.Visible = True
        tpanel_Combinaison.Visible = True
    End Sub

    ''' <summary>
    ''' Hides every detail panel, Q1 to Q3 included, when the active tab has no checked combination
    ''' to show.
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
    End Sub

    ''' <summary>
    ''' Builds the list for the ELU tab, which is shown first. Only combinations with IsChecked
    ''' appear, each ticked according to its IsSelected. Any unchecked combination before an entry
    ''' makes its list position differ from its collection index, and the selection handler resolves
    ''' that.
    ''' </summary>
    Private Sub InitaliseWindow()
        Me.hlp_Combinations.HelpNamespace = FileMEMBER.Help

        ' Reset before filling, so any ItemCheck raised while items are added is ignored by the
        ' handler's -1 guard.
        indCombinaisonEnCours = -1
        lst_Combinaisons.Items.Clear()

        'Remplissage de la liste
        For i As Integer = 0 To MyCombinaisonsELU.Count - 1
            If MyCombinaisonsELU.Item(i).IsChecked Then
                lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(i).Name, MyCombinaisonsELU.Item(i).IsSelected)
            End If
        Next

        'Est ce que la liste comporte des éléments
        If lst_Combinaisons.Items.Count > 0 Then
            'Une combinaison au minimum
            AtLeastOneCombination()
        Else
            'Aucune combinaison pour le membre
            NoCombination()
        End If


        ' Without fire calculation the ELF page is removed and only the ELU tab is left.
        ' SelectedIndex then stays 0, so the Case Else branches that use MyCombinaisonsELF are not
        ' reached.
        If tabMembers.Item(indMemberEnCours).Fire.lCalculation = False Then
            tab_Combinaisons.TabPages.RemoveAt(1)
        End If
    End Sub
#End Region

#Region "Evènements de l'IHM"
    ''' <summary>
    ''' The order matters: the captions need Bloc, and the list needs the working objects built by
    ''' InitaliseData.
    ''' </summary>
    Private Sub frm_Combinaison_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Gestion de la langue
        GestionLangue()

        'Initalisation des données
        InitaliseData()

        'Initialisation de la fenêtre
        InitaliseWindow()
    End Sub

    ''' <summary>
    ''' Writes the numeric formula of the shown combination into rtxt_Combinaison with the
    ''' coefficients in red, then moves tpanel_Combinaison below the last load row. LiveLoad0 is the
    ''' combination's BasicLiveLoad. The LiveLoad1 and LiveLoad2 parameters hide the fields of the
    ''' same name, and the caller passes those fields' values. indCombinaisonEnCours must point into
    ''' the list of the active tab.
    ''' </summary>
    Private Sub GestionCombinaison(ByVal LiveLoad0 As Integer, ByVal LiveLoad1 As Integer, ByVal LiveLoad2 As Integer)
        Dim coefficient As Double

        'Gestion de la description de la combinaison
        Dim bQ1Active As Boolean = False
        Dim bQ2Active As Boolean = False
        Dim bQ3Active As Boolean = False

        ' After the text is cleared, each SelectedText assignment inserts at the caret with the
        ' colour and offset set just before it, so the formula is built left to right in styled
        ' pieces.
        With rtxt_Combinaison
            'Initalisation de la description de la combinaison
            .Text = String.Empty

            'Description de la charge permanente G
            .SelectionCharOffset = -3
            .SelectionColor = Color.Red

            Select Case tab_Combinaisons.SelectedIndex
                Case 0
                    ' Load case 0 is G for both coefELU and coefELF; a coefficient of 1.35 is
                    ' written as "1.35" followed by " G".
                    coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0)
                Case Else
                    coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0)
            End Select
            .SelectedText = Format(coefficient, "0.00")

            .SelectionColor = Color.Black
            .SelectedText = " G"


            ' A live load term exists only when the member has enough load cases after G: Count >
            ' 1 for the first, > 2 for the second and > 3 for the third.
            If tabMembers(indMemberEnCours).LoadCases.Count > 1 Then
                'Description de la charge d'exploitation principale
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad0)
                    Case Else
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad0)
                End Select
                ' A term whose coefficient is zero or negative is left out of the text, so a
                ' combination with a second live load at 0.00 reads as G plus the first live load
                ' only.
                bQ1Active = coefficient > 0
                If bQ1Active Then
                    .SelectionColor = Color.Black
                    .SelectedText = "+"

                    .SelectionColor = Color.Red
                    .SelectedText = Format(coefficient, "0.00")

                    .SelectionColor = Color.Black
                    .SelectedText = " " & tabMembers(indMemberEnCours).LoadCases(LiveLoad0).Notation
                End If
            End If

            If tabMembers(indMemberEnCours).LoadCases.Count > 2 Then
                'Description de la seconde charge d'exploitation
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1)
                    Case Else
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1)
                End Select
                bQ2Active = coefficient > 0
                If bQ2Active Then
                    .SelectionColor = Color.Black
                    .SelectedText = "+"

                    .SelectionColor = Color.Red
                    .SelectedText = Format(coefficient, "0.00")

                    .SelectionColor = Color.Black
                    .SelectedText = " " & tabMembers(indMemberEnCours).LoadCases(LiveLoad1).Notation
                End If
            End If

            If tabMembers(indMemberEnCours).LoadCases.Count > 3 Then
                'Description de la troisième charge d'exploitation
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2)
                    Case Else
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2)
                End Select
                bQ3Active = coefficient > 0
                If bQ3Active Then
                    .SelectionColor = Color.Black
                    .SelectedText = "+"

                    .SelectionColor = Color.Red
                    .SelectedText = Format(coefficient, "0.00")

                    .SelectionColor = Color.Black
                    .SelectedText = " " & tabMembers(indMemberEnCours).LoadCases(LiveLoad2).Notation

                End If
            End If

            'Gestion de la position du contrôle Combinaison
            bQ1Active = tabMembers(indMemberEnCours).LoadCases.Count > 1
            ' These flags are reset from the load case count rather than the coefficients, so the
            ' panel position depends only on how many Q rows are shown.
            bQ2Active = tabMembers(indMemberEnCours).LoadCases.Count > 2
            bQ3Active = tabMembers(indMemberEnCours).LoadCases.Count > 3

            ' CInt(True) is -1 in VB, so this is 1 plus the number of Q rows; with four load cases
            ' it is 1 - (-3) = 4.
            Dim iNbLignes As Integer = 1 - (CInt(bQ1Active) + CInt(bQ2Active) + CInt(bQ3Active))
            ' Each row is tpanel_G.Height tall, less one pixel per row so that the borders
            ' overlap. With four rows and a height of 25, the panel sits 4*25 - 4 = 96 pixels
            ' below tpanel_G.Top.
            tpanel_Combinaison.Top = tpanel_G.Top + (iNbLignes * tpanel_G.Height) - iNbLignes
            tpanel_Combinaison.Left = tpanel_G.Left
        End With
    End Sub

    ''' <summary>
    ''' Resolves the selected list entry to a collection index and refills the G, Q1, Q2 and Q3
    ''' rows, each with a label in rtxt_* and a value in txt_*. It also builds the symbolic formula
    ''' in rtxt_Coefficients and then the numeric one through GestionCombinaison. On the way it sets
    ''' the LiveLoad1 and LiveLoad2 fields that later methods read.
    ''' </summary>
    Private Sub lst_Combinaisons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Combinaisons.SelectedIndexChanged
        If lst_Combinaisons.Items.Count > 0 Then
            ' Fonts are created once per form and never disposed, since the rich text boxes keep
            ' drawing with them. Symbol is used for the Greek letters and the 6-point Arial for the subscripts.
            Static FontArial As New Font("Arial", 9, FontStyle.Regular)
            Static FontArial6 As New Font("Arial", 6, FontStyle.Regular)
            Static FontSymbol As New Font("Symbol", 10, FontStyle.Regular)

            'Code retour pour l'activation des charges
            Dim bQ1Active As Boolean = False
            Dim bQ2Active As Boolean = False
            Dim bQ3Active As Boolean = False

            'Déermination de l'index de la combinaison en cours
            Dim coefficient As Double
            ' SelectedIndex is -1 while the selection is cleared, for example by ClearSelected in
            ' AtLeastOneCombination, and nothing is redrawn then.
            If lst_Combinaisons.SelectedIndex > -1 Then
                ' Counts checked combinations in order until the count equals the list position.
                ' With IsChecked flags True, False, True, True, list entry 1 resolves to
                ' collection index 2. The loop does not stop at the match, but Indice only grows,
                ' so no later item matches.
                Dim Indice As Integer = -1
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        For iCombinaison As Integer = 0 To MyCombinaisonsELU.Count - 1
                            If MyCombinaisonsELU.Item(iCombinaison).IsChecked Then
                                Indice = Indice + 1
                                If Indice = lst_Combinaisons.SelectedIndex Then
                                    indCombinaisonEnCours = iCombinaison
                                End If
                            End If
                        Next
                    Case Else
                        For iCombinaison As Integer = 0 To MyCombinaisonsELF.Count - 1
                            If MyCombinaisonsELF.Item(iCombinaison).IsChecked Then
                                Indice = Indice + 1
                                If Indice = lst_Combinaisons.SelectedIndex Then
                                    indCombinaisonEnCours = iCombinaison
                                End If
                            End If
                        Next
                End Select


                'Remplissage des labels 
                'Libellé de la combinaison
                lbl_Combinaison.BackColor = SystemColors.Window

                'Description
                lbl_Name.Text = Bloc.Item("NAME")
                lbl_Name.BackColor = SystemColors.Window
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        txt_Name.Text = MyCombinaisonsELU.Item(indCombinaisonEnCours).Name
                    Case Else
                        txt_Name.Text = MyCombinaisonsELF.Item(indCombinaisonEnCours).Name
                End Select

                lbl_Description.Text = Bloc.Item("DESCRIPTION")
                lbl_Description.BackColor = SystemColors.Window
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        txt_Description.Text = MyCombinaisonsELU.Item(indCombinaisonEnCours).Description
                    Case Else
                        txt_Description.Text = MyCombinaisonsELF.Item(indCombinaisonEnCours).Description
                End Select

                'Coefficients
                lbl_Coefficients.Text = Bloc.Item("COEFFICIENTS")
                lbl_Coefficients.BackColor = SystemColors.Window
                With rtxt_Coefficients
                    'Initalisation de la description des coefficients de la combinaison
                    .Text = String.Empty

                    'Libellé de la combinaison
                    lbl_Combinaison.Text = Bloc.Item("COMBINATION")

                    ' Only the ELU formula starts with a γG factor, since the Symbol font draws
                    ' "g" as γ; the ELF formula starts with a plain G.
                    If tab_Combinaisons.SelectedIndex = 0 Then
                        .SelectionFont = FontSymbol
                        .SelectedText = "g"

                        .SelectionFont = FontArial6
                        ' A negative character offset lowers the text below the baseline, forming
                        ' the subscript.
                        .SelectionCharOffset = -3
                        .SelectedText = "G"
                        ' GSup and Ginf append ",sup" or ",inf" to the subscript; any other
                        ' TypeOfG leaves just "G".
                        Select Case MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG
                            Case Enum_TypeOfG.GSup
                                .SelectedText = ",sup"
                            Case Enum_TypeOfG.Ginf
                                .SelectedText = ",inf"
                        End Select
                    End If

                    'Description de la charge permanente G
                    .SelectionFont = FontArial
                    .SelectionCharOffset = 0
                    .SelectedText = "G"
                End With

                'Coefficients associés à la combinaison ELU
                rtxt_G.Text = String.Empty
                rtxt_G.BackColor = SystemColors.Window
                ' Load case 0 is taken as G, and its Notation labels the G row.
                rtxt_G.SelectionFont = FontArial
                'Description de la charge permanente G
                rtxt_G.SelectedText = tabMembers(indMemberEnCours).LoadCases(0).Notation & " : "
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        'Description de la ponderation de la charge permanente G
                        rtxt_G.SelectionFont = FontSymbol
                        rtxt_G.SelectionCharOffset = 0
                        rtxt_G.SelectedText = "g"
                        'Description de la ponderation de la charge permanente G
                        rtxt_G.SelectionFont = FontArial6
                        rtxt_G.SelectionCharOffset = -2
                        rtxt_G.SelectedText = "G"
                        Select Case MyCombinaisonsELU.Item(indCombinaisonEnCours).TypeOfG
                            Case Enum_TypeOfG.GSup
                                rtxt_G.SelectedText = ",sup"
                            Case Enum_TypeOfG.Ginf
                                rtxt_G.SelectedText = ",inf"
                        End Select

                        'Valeur de la ponderation associée à la charge permanente G
                        txt_G.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                        txt_G.BackColor = SystemColors.Window
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0)
                    Case Else
                        'Valeur de la ponderation associée à la charge permanente G
                        txt_G.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                        txt_G.BackColor = SystemColors.Window
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0)
                End Select
                ' "0.00" rounds to two decimals with the current culture's separator, so 1.5 is
                ' shown as 1.50.
                txt_G.Text = Format(coefficient, "0.00")

                'Coefficients associés à la combinaison ELU
                If tabMembers(indMemberEnCours).LoadCases.Count > 1 Then
                    'Valeur de la ponderation associée à la charge d'exploitation Q1
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            ' The first live load row uses the combination's BasicLiveLoad as the
                            ' load case index.
                            coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad)
                        Case Else
                            coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad)
                    End Select

                    bQ1Active = coefficient > 0
                    rtxt_Q1.Text = String.Empty
                    rtxt_Q1.BackColor = SystemColors.Window
                    rtxt_Q1.SelectionFont = FontArial
                    rtxt_Coefficients.SelectionFont = FontArial
                    rtxt_Coefficients.SelectionCharOffset = 0
                    ' In the symbolic formula every live load term is preceded by "+" whatever its
                    ' coefficient, unlike the numeric formula built by GestionCombinaison.
                    rtxt_Coefficients.SelectedText = "+"
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            'Description de la charge d'exploitation Q1
                            rtxt_Q1.SelectedText = tabMembers(indMemberEnCours).LoadCases(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad).Notation & " : "
                            rtxt_Q1.SelectionFont = FontSymbol
                            rtxt_Q1.SelectionCharOffset = 0
                            rtxt_Q1.SelectedText = "g"
                            rtxt_Q1.SelectionFont = FontArial6
                            rtxt_Q1.SelectionCharOffset = -3
                            rtxt_Q1.SelectedText = "Q"

                            'Description de la ponderation de la charge d'exploitation Q1
                            rtxt_Coefficients.SelectionFont = FontSymbol
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = "g"
                            rtxt_Coefficients.SelectionFont = FontArial6
                            rtxt_Coefficients.SelectionCharOffset = -3
                            rtxt_Coefficients.SelectedText = "Q"
                            rtxt_Coefficients.SelectionFont = FontArial

                            txt_Q1.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q1.BackColor = SystemColors.Window

                            txt_Q1.Text = Format(coefficient, "0.00")

                            'Description de la charge d'exploitation Q1
                            rtxt_Coefficients.SelectionFont = FontArial
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad).Notation
                        Case Else
                            'Description de la charge d'exploitation Q1
                            rtxt_Q1.SelectedText = tabMembers(indMemberEnCours).LoadCases(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad).Notation & " : "

                            txt_Q1.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q1.BackColor = SystemColors.Window
                            txt_Q1.Text = Format(coefficient, "0.00")

                            'Gestion des coefficients FireQ1
                            rtxt_Q1.SelectionFont = FontSymbol
                            rtxt_Q1.SelectionCharOffset = 0
                            ' In the Symbol font "Y" draws Ψ. The subscript is "1," or "2,"
                            ' according to FirePsi, followed by the load case index, so Psi21 with
                            ' BasicLiveLoad 1 gives Ψ2,1.
                            rtxt_Q1.SelectedText = "Y"
                            rtxt_Q1.SelectionFont = FontArial6
                            rtxt_Q1.SelectionCharOffset = -3
                            Select Case MyCombinaisonsELF.Item(indCombinaisonEnCours).FirePsi
                                Case Enum_FirePsi.Psi11
                                    rtxt_Q1.SelectedText = "1," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                                Case Enum_FirePsi.Psi21
                                    rtxt_Q1.SelectedText = "2," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                            End Select


                            'Gestion des coefficients FireQ1
                            rtxt_Coefficients.SelectionFont = FontSymbol
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = "Y"
                            rtxt_Coefficients.SelectionFont = FontArial6
                            rtxt_Coefficients.SelectionCharOffset = -3
                            Select Case MyCombinaisonsELF.Item(indCombinaisonEnCours).FirePsi
                                Case Enum_FirePsi.Psi11
                                    rtxt_Coefficients.SelectedText = "1," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                                Case Enum_FirePsi.Psi21
                                    rtxt_Coefficients.SelectedText = "2," & MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad
                            End Select

                            'Description de la charge d'exploitation Q1
                            rtxt_Coefficients.SelectionFont = FontArial
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad).Notation
                    End Select
                End If


                'Gestionmnt du coefficient des cahrges annexes
                'Coefficients associés à la combinaison ELU
                If tabMembers(indMemberEnCours).LoadCases.Count > 2 Then
                    'Valeur de la ponderation associée à la charge d'exploitation Q2
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            ' Takes the lowest load case index from 1 upward that is not the basic
                            ' live load: BasicLiveLoad 1 gives 2, and BasicLiveLoad 2 gives 1.
                            ' Because Count > 2, at least two candidates exist, so the loop exits
                            ' early. Using the field as the loop variable keeps the result for
                            ' later methods.
                            For Me.LiveLoad1 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1 'Le Cdc est supérieur à 2, on peut donc aller chercher la seconde charge d'exploitation
                                If LiveLoad1 <> MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad Then
                                    Exit For
                                End If
                            Next
                            coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1)
                        Case Else
                            For Me.LiveLoad1 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1 'Le Cdc est supérieur à 2, on peut donc aller chercher la seconde charge d'exploitation
                                If LiveLoad1 <> MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad Then
                                    Exit For
                                End If
                            Next
                            coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1)
                    End Select

                    bQ2Active = coefficient > 0
                    rtxt_Q2.Text = String.Empty
                    rtxt_Q2.BackColor = SystemColors.Window
                    rtxt_Q2.SelectionFont = FontArial

                    rtxt_Coefficients.SelectionFont = FontArial
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = "+"
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            'Description de la charge d'exploitation Q2
                            rtxt_Q2.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad1).Notation & " : "

                            rtxt_Q2.SelectionFont = FontSymbol
                            rtxt_Q2.SelectionCharOffset = 0
                            rtxt_Q2.SelectedText = "g"

                            rtxt_Q2.SelectionFont = FontArial6
                            rtxt_Q2.SelectionCharOffset = -3
                            rtxt_Q2.SelectedText = "Q"

                            'Description de la ponderation de la charge d'exploitation Q2
                            rtxt_Coefficients.SelectionFont = FontSymbol
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = "g"
                            rtxt_Coefficients.SelectionFont = FontArial6
                            rtxt_Coefficients.SelectionCharOffset = -3
                            rtxt_Coefficients.SelectedText = "Q"

                            txt_Q2.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q2.BackColor = SystemColors.Window

                            txt_Q2.Text = Format(coefficient, "0.00")
                        Case Else
                            'Description de la charge d'exploitation Q2
                            rtxt_Q2.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad1).Notation & " : "

                            'Valeur de la ponderation associée à la charge d'exploitation Q2
                            txt_Q2.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q2.BackColor = SystemColors.Window
                            txt_Q2.Text = Format(coefficient, "0.00")
                    End Select

                    rtxt_Q2.SelectionFont = FontSymbol
                    rtxt_Q2.SelectionCharOffset = 0
                    rtxt_Q2.SelectedText = "Y"
                    rtxt_Q2.SelectionFont = FontArial6
                    rtxt_Q2.SelectionCharOffset = -3

                    'Gestion des coefficients des charges annexes pour les combinaisons FIRE
                    Select Case tab_Combinaisons.SelectedIndex
                        ' On tab 0 the Q2 row label gets the "0," subscript.
                        Case 0
                            rtxt_Q2.SelectedText = "0," & LiveLoad1
                        Case Else
                            rtxt_Q2.SelectedText = "2," & LiveLoad1
                    End Select

                    rtxt_Coefficients.SelectionFont = FontSymbol
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = "Y"
                    rtxt_Coefficients.SelectionFont = FontArial6
                    rtxt_Coefficients.SelectionCharOffset = -3
                    rtxt_Coefficients.SelectedText = "2," & LiveLoad1

                    'Description de la charge d'exploitation Q2
                    rtxt_Coefficients.SelectionFont = FontArial
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad1).Notation
                End If

                'Coefficients associés à la combinaison ELU
                If tabMembers(indMemberEnCours).LoadCases.Count > 3 Then
                    'Valeur de la ponderation associée à la charge d'exploitation Q3
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            ' Takes the lowest index from 1 upward that is neither the basic live
                            ' load nor LiveLoad1; BasicLiveLoad 1 with LiveLoad1 2 gives 3.
                            ' Because Count > 3, at least three candidates exist, so a match is
                            ' found. This must run after the Q2 block has set LiveLoad1.
                            For LiveLoad2 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad2 <> MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad AndAlso LiveLoad1 <> LiveLoad2 Then
                                    Exit For
                                End If

                            Next
                            coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2)
                        Case Else
                            For LiveLoad2 = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If LiveLoad2 <> MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad AndAlso LiveLoad1 <> LiveLoad2 Then
                                    Exit For
                                End If
                            Next
                            coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2)
                    End Select

                    bQ3Active = coefficient > 0
                    rtxt_Q3.Text = String.Empty
                    rtxt_Q3.SelectionFont = FontArial
                    rtxt_Q3.BackColor = SystemColors.Window

                    rtxt_Coefficients.SelectionFont = FontArial
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = "+"
                    Select Case tab_Combinaisons.SelectedIndex
                        Case 0
                            'Description de la charge d'exploitation Q3
                            rtxt_Q3.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad2).Notation & " : "
                            rtxt_Q3.SelectionFont = FontSymbol
                            rtxt_Q3.SelectionCharOffset = 0
                            rtxt_Q3.SelectedText = "g"
                            rtxt_Q3.SelectionFont = FontArial6
                            rtxt_Q3.SelectionCharOffset = -3
                            rtxt_Q3.SelectedText = "Q"

                            txt_Q3.ReadOnly = MyCombinaisonsELU.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q3.BackColor = SystemColors.Window

                            txt_Q3.Text = Format(coefficient, "0.00")

                            'Description de la ponderation de la charge d'exploitation Q3
                            rtxt_Coefficients.SelectionFont = FontSymbol
                            rtxt_Coefficients.SelectionCharOffset = 0
                            rtxt_Coefficients.SelectedText = "g"
                            rtxt_Coefficients.SelectionFont = FontArial6
                            rtxt_Coefficients.SelectionCharOffset = -3
                            rtxt_Coefficients.SelectedText = "Q"
                        Case Else
                            'Description de la charge d'exploitation Q3
                            rtxt_Q3.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad2).Notation & " : "


                            txt_Q3.ReadOnly = MyCombinaisonsELF.Item(indCombinaisonEnCours).IsAutoGenerated
                            txt_Q3.BackColor = SystemColors.Window
                            txt_Q3.Text = Format(coefficient, "0.00")
                    End Select

                    rtxt_Q3.SelectionFont = FontSymbol
                    rtxt_Q3.SelectionCharOffset = 0
                    rtxt_Q3.SelectedText = "Y"
                    rtxt_Q3.SelectionFont = FontArial6
                    rtxt_Q3.SelectionCharOffset = -3
                    rtxt_Q3.SelectedText = "2," & LiveLoad2

                    rtxt_Coefficients.SelectionFont = FontSymbol
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = "Y"
                    rtxt_Coefficients.SelectionFont = FontArial6
                    rtxt_Coefficients.SelectionCharOffset = -3
                    rtxt_Coefficients.SelectedText = "2," & LiveLoad2
                    rtxt_Coefficients.SelectionFont = FontArial
                    'Description de la charge d'exploitation Q3
                    rtxt_Coefficients.SelectionCharOffset = 0
                    rtxt_Coefficients.SelectedText = tabMembers(indMemberEnCours).LoadCases(LiveLoad2).Notation
                End If

                'Gestion de l'affichage des des deux variables d'exploitation complémentaire
                bQ2Active = tabMembers(indMemberEnCours).LoadCases.Count > 2
                ' Row visibility follows the load case count, not whether a coefficient is
                ' positive.
                bQ3Active = tabMembers(indMemberEnCours).LoadCases.Count > 3

                tpanel_Q1.Visible = True
                tpanel_Q2.Visible = bQ2Active
                ' Booleans count as -1 in this arithmetic, so the factor is 1 plus the number of
                ' shown Q2 and Q3 rows. With both shown, tpanel_Q3 sits three rows, less three
                ' pixels, below tpanel_G.
                tpanel_Q3.Top = tpanel_G.Top + ((1 - bQ2Active - bQ3Active) * tpanel_G.Height) - (1 - bQ2Active - bQ3Active)
                tpanel_Q3.Visible = bQ3Active

                'Gestion du position et de la description de la combinaison
                Select Case tab_Combinaisons.SelectedIndex
                    Case 0
                        ' Called after LiveLoad1 and LiveLoad2 are refreshed above, because
                        ' GestionCombinaison uses them for the Q2 and Q3 terms.
                        Call GestionCombinaison(MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                    Case Else
                        Call GestionCombinaison(MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad, LiveLoad1, LiveLoad2)
                End Select


            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the active tab's collection with the same IsChecked filter as
    ''' InitaliseWindow. The current index is reset first so that checks raised while refilling are
    ''' ignored.
    ''' </summary>
    Private Sub tab_Combinaisons_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Combinaisons.SelectedIndexChanged
        indCombinaisonEnCours = -1
        'Remplissage de la liste
        lst_Combinaisons.Items.Clear()

        Select Case tab_Combinaisons.SelectedIndex
            Case 0
                For i As Integer = 0 To MyCombinaisonsELU.Count - 1
                    If MyCombinaisonsELU.Item(i).IsChecked Then
                        lst_Combinaisons.Items.Add(MyCombinaisonsELU.Item(i).Name, MyCombinaisonsELU.Item(i).IsSelected)
                    End If
                Next
            Case Else
                For i As Integer = 0 To MyCombinaisonsELF.Count - 1
                    If MyCombinaisonsELF.Item(i).IsChecked Then
                        lst_Combinaisons.Items.Add(MyCombinaisonsELF.Item(i).Name, MyCombinaisonsELF.Item(i).IsSelected)
                    End If
                Next
        End Select

        'Est ce que la liste comporte des éléments
        If lst_Combinaisons.Items.Count > 0 Then
            'Une combinaison au minimum
            indCombinaisonEnCours = 0

            ' The selection change raised here recomputes indCombinaisonEnCours from list entry 0,
            ' replacing the provisional 0 set just before.
            AtLeastOneCombination()
        Else
            'Aucune combinaison pour le membre
            NoCombination()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the coefficient box passed as sender, matched by Name against txt_G, txt_Q1, txt_Q2
    ''' and txt_Q3, with the value coefELU or coefELF gives for the shown combination. The value
    ''' uses the same two-decimal format as the selection handler. Q2 and Q3 use the LiveLoad1 and
    ''' LiveLoad2 fields, so a selection must have set them first; a sender with any other name
    ''' changes nothing.
    ''' </summary>
    Private Sub txt_GQ1Q2Q3_ShowValues(ByVal sender As Object)
        'Initialisation des variables
        Dim coefficient As Double

        'Rappatriement du coefficient associé à la charge active
        Select Case tab_Combinaisons.SelectedIndex
            Case 0
                Select Case sender.Name
                    Case txt_G.Name
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), 0)
                        txt_G.Text = Format(coefficient, "0.00")
                    Case txt_Q1.Name
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours).BasicLiveLoad)
                        txt_Q1.Text = Format(coefficient, "0.00")
                    Case txt_Q2.Name
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad1)
                        txt_Q2.Text = Format(coefficient, "0.00")
                    Case txt_Q3.Name
                        coefficient = coefELU(tabMembers(indMemberEnCours), MyCombinaisonsELU.Item(indCombinaisonEnCours), LiveLoad2)
                        txt_Q3.Text = Format(coefficient, "0.00")
                End Select
            Case Else
                Select Case sender.Name
                    Case txt_G.Name
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), 0)
                        txt_G.Text = Format(coefficient, "0.00")
                    Case txt_Q1.Name
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours).BasicLiveLoad)
                        txt_Q1.Text = Format(coefficient, "0.00")
                    Case txt_Q2.Name
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad1)
                        txt_Q2.Text = Format(coefficient, "0.00")
                    Case txt_Q3.Name
                        coefficient = coefELF(tabMembers(indMemberEnCours), MyCombinaisonsELF.Item(indCombinaisonEnCours), LiveLoad2)
                        txt_Q3.Text = Format(coefficient, "0.00")
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so e.NewValue is used rather than the list's
    ''' state. The new state is stored on the combination at indCombinaisonEnCours in the active
    ''' tab's working objects.
    ''' </summary>
    Private Sub lst_Combinaisons_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lst_Combinaisons.ItemCheck
        If indCombinaisonEnCours > -1 Then
            Select Case Me.tab_Combinaisons.SelectedIndex
                Case 0
                    MyCombinaisonsELU.Item(indCombinaisonEnCours).IsSelected = (e.NewValue = CheckState.Checked)
                Case Else
                    MyCombinaisonsELF.Item(indCombinaisonEnCours).IsSelected = (e.NewValue = CheckState.Checked)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Writes back only IsSelected, index by index, relying on the working objects having the same
    ''' order and count as the member's lists. Within this form, only this handler changes the
    ''' member's combinations.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim bModification As Boolean = False

        'Création d'une méthode pour la valisation des données.
        For iAcc As Integer = 0 To MyCombinaisonsELU.Count - 1
            If tabMembers(indMemberEnCours).CombinaisonsELU.Item(iAcc).IsSelected <> MyCombinaisonsELU.Item(iAcc).IsSelected Then
                bModification = True
                tabMembers(indMemberEnCours).CombinaisonsELU.Item(iAcc).IsSelected = MyCombinaisonsELU.Item(iAcc).IsSelected
            End If
        Next

        ' When the ELF page was removed, the ELF working objects could not be ticked, so this loop
        ' finds no difference.
        For iAcc As Integer = 0 To MyCombinaisonsELF.Count - 1
            If tabMembers(indMemberEnCours).CombinaisonsELF.Item(iAcc).IsSelected <> MyCombinaisonsELF.Item(iAcc).IsSelected Then
                bModification = True
                tabMembers(indMemberEnCours).CombinaisonsELF.Item(iAcc).IsSelected = MyCombinaisonsELF.Item(iAcc).IsSelected
            End If
        Next

        ' IsModified is called only when at least one flag actually differed on either tab.
        If bModification Then
            tabMembers(indMemberEnCours).IsModified()
        End If

        'Fermeture de la fenêtre
        Me.Close()
    End Sub

#End Region

End Class
