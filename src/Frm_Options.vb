''' <summary>
''' Options dialog that lets the user edit settings on working copies of global values and writes
''' them back only when Apply is pressed. On load it copies the globals into the _Local fields,
''' translates its own captions and those of four child pages from a block of the language file,
''' styles the four menu buttons and places one child page's TableLayoutPanel inside Panel_Contenu.
''' Clicking a menu button swaps the shown page and records it in IndexOption, where 0, 1, 2 and 10
''' stand for the General, Directory, Units and Expert pages. Apply with Ctrl held opens the expert
''' page instead of saving; otherwise TransfertSaisie copies each changed value back to the globals,
''' refreshes the main form where needed, writes the ini file, and the dialog closes. Cancel closes
''' without any transfer.
''' </summary>
Public Class Frm_Options
    'Gestion Couleurs
    Private Structure struc_Colors_Options
        Public ColorWhiteForGradient As Color
        Public ColorMouseOnBtn As Color
        Public ColorSelectedBtn As Color
        Public Contour As Color
    End Structure
    ''' <summary>
    ''' Colours shared by every menu button. InitialiseCouleurs fills them, and it must run before
    ''' StylePomBouton reads them.
    ''' </summary>
    Private MyCouleurs As struc_Colors_Options
    ''' <summary>
    ''' Page to show on load, and afterwards the last page chosen: 0 General, 1 Directory, 2 Units,
    ''' 10 Expert. Any other value matches no case in AfficheFilleDefault, so Panel_Contenu stays
    ''' empty on load.
    ''' </summary>
    Public IndexOption As Integer = 0

    'Pour ne pas Activer les evènements des PomBtns lors du premier chargement de la Fenêtre
    Public lFirstLoad As Boolean

    'Variable de travail locale
    Friend Info_Local As strucInformation
    ''' <summary>
    ''' Working copies of global settings, filled in InitialiseVariablesLocales. In this form the
    ''' globals are written only in TransfertSaisie, so closing through Cancel leaves them as they
    ''' were.
    ''' </summary>
    Friend File_Local As strucFiles
    Public indLangue_Local As Int32
    Public indLangueNDC_Local As Int32
    Public indLangueHelp_Local As Int32
    Public lControlWebVersion_Local As Boolean
    Public lControlWebFichier_Local As Boolean
    Friend Directory_Local As strucDirectories
    Public indLength_Local As Int32
    Public indDimension_Local As Int32
    Public indForce_Local As Int32

    ''' <summary>
    ''' Order matters. GestionLangue reads File_Local.Langue, so the working copies must be filled
    ''' first, and InitialiseFenetre shows a page only after the captions are set.
    ''' </summary>
    Private Sub Frm_Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frm_MAIN.Icon
        InitialiseVariablesLocales()
        GestionLangue()
        InitialiseFenetre()
    End Sub
    '------------------------------
    'INITIALISATION DES VARIABLES  -
    '------------------------------
    Private Sub InitialiseVariablesLocales()
        ' Each working copy starts from the current global value; TransfertSaisie later compares
        ' the two sides field by field to find what changed.
        Info_Local = InformationMEMBER
        File_Local = FileMEMBER

        indLangue_Local = indLangue
        indLangueNDC_Local = indLangueNDC
        indLangueHelp_Local = indLangueHelp

        Directory_Local = DirectoryMEMBER

        indLength_Local = indLengthUnit
        indDimension_Local = indDimensionUnit
        indForce_Local = indForceUnit

        lControlWebVersion_Local = lWebVersionControl
        lControlWebFichier_Local = lWebSectionsControl
    End Sub
    '----------------------------------------
    'GESTION DU FICHIER LANGUAGE ET HELP    -
    '----------------------------------------
    Public Sub GestionLangue()
        ' Without a language file, every caption keeps its designer text.
        If IO.File.Exists(File_Local.Langue) Then
            Dim LangueLoader As New Dictionary(Of String, String)

            ' Reads the block tagged #FRMCONFIGURATIONNEW from the language file into LangueLoader
            ' as key/value pairs.
            Dim myFile As New cls_LinesOfFile(File_Local.Langue, "#FRMCONFIGURATIONNEW")
            myFile.CreationBloc(LangueLoader)

            ' A missing key makes the Dictionary indexer throw KeyNotFoundException. The catch
            ' swallows it, so every caption after that key, including those of the child pages,
            ' stays untranslated.
            Try
                Me.Text = LangueLoader("TITLE")

                PomBtnGeneral.Caption = LangueLoader("BTNGENERAL")
                PomBtnRepertoire.Caption = LangueLoader("BTNDIRECTORY")
                PomBtnUnites.Caption = LangueLoader("BTNUNITSCONST")
                PomBtnExpert.Caption = LangueLoader("BTNEXPERTMODE")

                cmd_Valider.Text = LangueLoader("APPLY")
                cmd_Annuler.Text = LangueLoader("CANCEL")

                etq_Expert.Text = LangueLoader("EXPERTACTIVE")

                ' The child pages get the same dictionary and must read it during the call,
                ' because Finally clears it afterwards.
                Frm_Fille_General.GestionLangue(LangueLoader)
                Frm_Fille_Repertoire.GestionLangue(LangueLoader)
                Frm_Fille_Unites.GestionLangue(LangueLoader)
                Frm_Fille_Expert.GestionLangue(LangueLoader)
            Catch ex As Exception
                'Lecture Impossible
            Finally
                LangueLoader.Clear()
            End Try
        End If
    End Sub
    '----------------------------------------------
    'INITIALISATION DE LA FENETRE ET DES CONTROLES -
    '----------------------------------------------
    Private Sub InitialiseFenetre()
        'Boutons du Menu
        InitialiseCouleurs()
        ' Must follow InitialiseCouleurs, since StylePomBouton copies MyCouleurs into each button.
        InitialisePomBoutons()

        'Fichier d'Aide
        hlp_Configuration.HelpNamespace = File_Local.Help

        'Sous-Fenêtres
        Frm_Fille_General.InitialiseFenetre()
        Frm_Fille_Repertoire.InitialiseFenetre()
        Frm_Fille_Unites.InitialiseFenetre()
        Frm_Fille_Expert.InitialiseFenetre()
        ' Runs after the child pages are initialised. MAJModeExpert(True) then shows or hides the
        ' expert button, icon and label to match Info_Local.lExpertMode.
        AfficheFilleDefault()
        MAJModeExpert(True)
    End Sub
    Private Sub InitialiseCouleurs()
        ' The first FromArgb argument is alpha. The gradient white (95) and the hover gold (63)
        ' are mostly transparent, while the selected gold (238 of 255) is nearly opaque.
        MyCouleurs.ColorWhiteForGradient = Color.FromArgb(95, 245, 245, 245)
        MyCouleurs.ColorMouseOnBtn = Color.FromArgb(63, 255, 215, 0)
        MyCouleurs.ColorSelectedBtn = Color.FromArgb(238, 255, 215, 0)
        MyCouleurs.Contour = Color.Orange
    End Sub
    Private Sub AfficheFilleDefault()
        'Determination der l'Index de la fille à Afficher
        'Suivant que l'on soit en mode expert ou pas
        'Ou suivant l'option prise lors de la fermeture de la fenêtre principale

        Select Case IndexOption
            ' The expert page (case 10) is shown only when expert mode is on. For example,
            ' IndexOption 10 with lExpertMode False shows the General page and checks
            ' PomBtnGeneral.
            Case 0
                AfficheMaFille(Frm_Fille_General.TableLayoutPanel_Contenu)
                PomBtnGeneral.Checked = True
                ' The checked button's hover colour is set to the selected colour, so it keeps its
                ' highlight while the mouse is over it.
                PomBtnGeneral.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
            Case 1
                AfficheMaFille(Frm_Fille_Repertoire.TableLayoutPanel_Contenu)
                PomBtnRepertoire.Checked = True
                PomBtnRepertoire.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
            Case 2
                AfficheMaFille(Frm_Fille_Unites.TableLayoutPanel_Contenu)
                PomBtnUnites.Checked = True
                PomBtnUnites.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
            Case 10
                If Info_Local.lExpertMode Then
                    AfficheMaFille(Frm_Fille_Expert.TableLayoutPanel_Contenu)
                    PomBtnExpert.Checked = True
                    PomBtnExpert.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
                Else
                    AfficheMaFille(Frm_Fille_General.TableLayoutPanel_Contenu)
                    PomBtnGeneral.Checked = True
                    PomBtnGeneral.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
                End If
        End Select
    End Sub
    Private Sub AfficheMaFille(ByVal table As TableLayoutPanel)
        ' Clear then Add keeps exactly one page in Panel_Contenu. Clear removes controls without
        ' disposing them, so the same table can be shown again later.
        Panel_Contenu.Controls.Clear()
        Panel_Contenu.Controls.Add(table)
    End Sub
    '-------------------------------------
    'POM BOUTONS ET POM BOUTONS EXPERT   -
    '-------------------------------------
    Private Sub InitialisePomBoutons()
        StylePomBouton(PomBtnGeneral)
        StylePomBouton(PomBtnRepertoire)
        StylePomBouton(PomBtnUnites)
        StylePomBouton(PomBtnExpert)
    End Sub
    ''' <summary>
    ''' Applies the shared look: no border, rounded corners at a ratio of 0.25, a centred caption
    ''' and an orange outline when checked or hovered.
    ''' </summary>
    Private Sub StylePomBouton(ByVal MyPomBtn As POMButton)
        With MyPomBtn
            .CouleurChecked = MyCouleurs.ColorSelectedBtn
            .CouleurForGradient = MyCouleurs.ColorWhiteForGradient
            .CouleurMouseOnBtn = MyCouleurs.ColorMouseOnBtn
            .BorderStyle = Windows.Forms.BorderStyle.None
            .RatioArrondi = 0.25F
            .CaptionAlignement = Windows.Forms.HorizontalAlignment.Center
            .CouleurContourChecked = MyCouleurs.Contour
            .CouleurContourMouseOn = MyCouleurs.Contour
            .lContourFond = False
        End With
    End Sub
    'POM BOUTONS NORMAUX
    Private Sub PomBoutons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PomBtnExpert.Click, PomBtnUnites.Click, PomBtnRepertoire.Click, PomBtnGeneral.Click
        ' Uses late binding on sender. If the click left the button unchecked, it is checked again
        ' and the handler stops, so the page button stays on and the shown page does not change.
        If Not sender.checked Then
            sender.checked = True
            Exit Sub
        End If

        'On coche le nouveau bouton et on décoche l'ancien (Uncheck en Z)
        UncheckedAllPomBtns(sender.name)

        'On affiche la fenêtre correspondante au PomBtn cliqué
        Select Case sender.name
            Case PomBtnGeneral.Name
                AfficheMaFille(Frm_Fille_General.TableLayoutPanel_Contenu)
                IndexOption = 0
            Case PomBtnRepertoire.Name
                AfficheMaFille(Frm_Fille_Repertoire.TableLayoutPanel_Contenu)
                IndexOption = 1
            Case PomBtnUnites.Name
                AfficheMaFille(Frm_Fille_Unites.TableLayoutPanel_Contenu)
                IndexOption = 2
            Case PomBtnExpert.Name
                AfficheMaFille(Frm_Fille_Expert.TableLayoutPanel_Contenu)
                IndexOption = 10
        End Select

        'On redraw chaque pombtn pour savoir qui est le dernier de la liste à être checked donc le plus haut en ZOrder
        RedrawAllPomBtns()
        ' Comes after RedrawAllPomBtns, which resets every menu button to the hover colour, so
        ' only the clicked button keeps the selected colour.
        sender.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn

        'Retransformation de la touche entrée pour l'activation de la fenêtre expert
        If IndexOption <> 10 Then
            ' On the expert page, Enter does not trigger Apply; on every other page it does.
            Me.AcceptButton = cmd_Valider
        Else
            Me.AcceptButton = Nothing
        End If
    End Sub
    Private Sub RedrawAllPomBtns()
        ' Buttons are found by name. Each control in TableLayoutPanel_Menu whose upper-cased name
        ' contains POM gets its hover colour reset and is invalidated so it repaints.
        For Each btn As Object In TableLayoutPanel_Menu.Controls
            If btn.Name.ToUpper.Contains("POM") Then
                btn.CouleurMouseOnBtn = MyCouleurs.ColorMouseOnBtn
                btn.Invalidate()
            End If
        Next
    End Sub
    Private Sub UncheckedAllPomBtns(ByVal SenderName As String)
        ' Every menu button except the one named SenderName is unchecked.
        If SenderName <> PomBtnGeneral.Name Then PomBtnGeneral.Checked = False
        If SenderName <> PomBtnRepertoire.Name Then PomBtnRepertoire.Checked = False
        If SenderName <> PomBtnUnites.Name Then PomBtnUnites.Checked = False
        If SenderName <> PomBtnExpert.Name Then PomBtnExpert.Checked = False
        ' Choosing any page other than Expert brings PomBtnExpert's visibility back in line with
        ' Info_Local.lExpertMode. A button revealed through Ctrl+Apply therefore hides again
        ' unless expert mode was turned on.
        If SenderName <> PomBtnExpert.Name Then MAJBtnExpert()
    End Sub
    'POM BOUTONS EXPERT
#Region "Faire Apparaitre ou pas le PomBtnExpert"
    ''' <summary>
    ''' Reached through Ctrl+Apply. It shows the expert page and its button even when expert mode is
    ''' off, and it saves nothing.
    ''' </summary>
    Private Sub AccesModeExpert()
        AfficheMaFille(Frm_Fille_Expert.TableLayoutPanel_Contenu)
        IndexOption = 10
        PomBtnExpert.Visible = True
        UncheckedAllPomBtns(PomBtnExpert.Name)
        PomBtnExpert.Checked = True
        Me.AcceptButton = Nothing
        RedrawAllPomBtns()
        PomBtnExpert.CouleurMouseOnBtn = MyCouleurs.ColorSelectedBtn
    End Sub
    Private Sub MAJBtnExpert()
        PomBtnExpert.Visible = Info_Local.lExpertMode
    End Sub
    ''' <summary>
    ''' With False, only the icon and label follow Info_Local.lExpertMode, and the button's
    ''' visibility is left unchanged.
    ''' </summary>
    Public Sub MAJModeExpert(ByVal lMAJ_BtnExpert As Boolean)
        If lMAJ_BtnExpert Then PomBtnExpert.Visible = Info_Local.lExpertMode
        img_Expert.Visible = Info_Local.lExpertMode
        etq_Expert.Visible = Info_Local.lExpertMode
    End Sub
#End Region
    '-----------------------------------
    'VALIDATION et TRANSFERT DES DONNEES-
    '-----------------------------------
    Private Sub cmd_Valider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Valider.Click
        ' Ctrl held at the moment of the click takes the expert path, and the form stays open.
        If My.Computer.Keyboard.CtrlKeyDown Then
            AccesModeExpert()
        Else
            'Pour obtenir le statut modification du fichier de configuration si besoin
            Dim lModif As Boolean = False

            TransfertSaisie(lModif)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Compares each global with its working copy and copies back only those that differ, setting
    ''' lModif on any change. A language change also picks a new file name and refreshes the main
    ''' form; a help change repoints both help providers. Write_INIFile is called at the end in
    ''' every case.
    ''' </summary>
    Private Sub TransfertSaisie(ByRef lModif As Boolean)
        'On initie le status de modification du fichier de .ini à False
        'anticipant qu'il n'y a pas de modification à y apporter
        '(évite aussi les modification sans grande importance : Exp : 1.0 au lieu de 1,00)
        lModif = False

        'Langue
        If InformationMEMBER.Langue <> Info_Local.Langue Then
            lModif = True
            indLangue = indLangue_Local
            InformationMEMBER.Langue = Info_Local.Langue
            FileMEMBER.Langue = GetLanguageFileName()

            ' indLangue is assigned above, before being used here as the index of the flag image.
            frm_MAIN.StatusBar_lbl_Langue.Image = frm_MAIN.ImgList_Drapeaux_Langue.Images(indLangue)
            frm_MAIN.GestionLangue()
        End If
        'LangueHELP
        If InformationMEMBER.LangueHelp <> Info_Local.LangueHelp Then
            lModif = True
            indLangueHelp = indLangueHelp_Local
            InformationMEMBER.LangueHelp = Info_Local.LangueHelp
            FileMEMBER.Help = GetHelpFileName()

            hlp_Configuration.HelpNamespace = FileMEMBER.Help
            frm_MAIN.hlp_Main.HelpNamespace = FileMEMBER.Help
        End If
        'LangueNDC
        If InformationMEMBER.LangueNDC <> Info_Local.LangueNDC Then
            lModif = True
            indLangueNDC = indLangueNDC_Local
            InformationMEMBER.LangueNDC = Info_Local.LangueNDC
            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
        End If
        'Company
        If InformationMEMBER.Company <> Info_Local.Company Then
            ' Company and UserName are also written to the current entry of tabMembers, which is
            ' then marked modified, unless lFirstLoad is set.
            If Not lFirstLoad Then tabMembers(indMemberEnCours).Company = Info_Local.Company : tabMembers(indMemberEnCours).IsModified()
            InformationMEMBER.Company = Info_Local.Company : lModif = True
        End If
        'Username
        If InformationMEMBER.UserName <> Info_Local.UserName Then
            If Not lFirstLoad Then tabMembers(indMemberEnCours).UserName = Info_Local.UserName : tabMembers(indMemberEnCours).IsModified()
            InformationMEMBER.UserName = Info_Local.UserName : lModif = True
        End If
        'NiveauNDC 
        If InformationMEMBER.NiveauNDC <> Info_Local.NiveauNDC Then
            InformationMEMBER.NiveauNDC = Info_Local.NiveauNDC : lModif = True
        End If
        'Control de la version et des données web       
        If lControlWebVersion_Local <> lWebVersionControl Then
            lWebVersionControl = lControlWebVersion_Local
            lModif = True
        End If
        If lControlWebFichier_Local <> lWebSectionsControl Then
            lWebSectionsControl = lControlWebFichier_Local
            lModif = True
        End If
        'Directory
        If Not Directory_Local.Equals(DirectoryMEMBER) Then lModif = True : DirectoryMEMBER = Directory_Local
        'Units
        Dim lChangeUnits As Boolean = False
        ' Units are stored back as Short. For example, indLength_Local 2 against indLengthUnit 1
        ' sets both flags and stores 2.
        If indLength_Local <> indLengthUnit Then lModif = True : lChangeUnits = True : indLengthUnit = CShort(indLength_Local)
        If indDimension_Local <> indDimensionUnit Then lModif = True : lChangeUnits = True : indDimensionUnit = CShort(indDimension_Local)
        If indForce_Local <> indForceUnit Then lModif = True : lChangeUnits = True : indForceUnit = CShort(indForce_Local)
        ' The status bar is refreshed once, however many units changed.
        If lChangeUnits Then frm_MAIN.Maj_StatusBar_Unit()

        'Mode Expert
        If InformationMEMBER.lExpertMode <> Info_Local.lExpertMode Then lModif = True : InformationMEMBER.lExpertMode = Info_Local.lExpertMode

        'Ecriture de la modification dans le fichier .ini
        Write_INIFile()
    End Sub
    ''' <summary>
    ''' Closes without calling TransfertSaisie, so the working copies are dropped.
    ''' </summary>
    Private Sub cmd_Annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Annuler.Click
        Me.Close()
    End Sub
End Class
