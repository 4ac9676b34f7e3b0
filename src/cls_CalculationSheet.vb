''' <summary>
''' Fiche de calculs (MyNote) : garde, page par page, les lignes codées que Mod_CalculationSheet et
''' Mod_Calculation écrivent, les dessine sur une page A4 (écran et impression : DessinePage) et les
''' écrit en texte brut (EcrireNote, mode /BATCH).
''' Codes de ligne : \TI (titre de la page de garde), \W0n (titre numéroté), \L (légende centrée),
''' \TEX (texte juridique), \IMG (image), \TABLEAU / LTAB / CELL / CELF / \ETA (tableau).
''' Codes dans le texte : \Tnn (tabulation à nn % de la largeur), \TW2 \TW3 (retraits), \G \g (gras),
''' \I \i (italique), \U \u (souligné), \- (indice), \+ (exposant), \= (fin d'indice / d'exposant),
''' \S \s (lettres grecques, à la manière de la police Symbol).
''' </summary>
Public Class cls_CalculationSheet
    Implements IDisposable

#Region "Variables"

    ''' <summary>
    ''' The header and footer texts repeat on every page. DessinePage draws them even when empty,
    ''' while EcrireNote skips the empty ones.
    ''' </summary>
    Public EntetePrincipal As String = String.Empty
    Public EnteteSecond As String = String.Empty
    Public TextJuridique As String = String.Empty
    Public TextDeveloppement As String = String.Empty
    Public TextSoftware As String = String.Empty

    ' La première page est une page de garde
    Public lPageGarde As Boolean

    ' Compteurs des titres numérotés des niveaux 1, 2 et 3
    Public IndTitre(2) As Integer

    ' Les pages du document, chacune étant la liste de ses lignes codées
    Private Pages As New List(Of List(Of String))

    ' Police et marges (cm) : haut et bas, gauche, droite
    Private NomPolice As String
    ''' <summary>
    ''' Margins are in centimetres and are multiplied by 10 to get millimetres. MargeHaut also
    ''' serves as the bottom margin in DessinePage.
    ''' </summary>
    Private MargeHaut As Single
    Private MargeGauche As Single
    Private MargeDroite As Single

    ' Courbes d'interaction déjà calculées (clé de l'image)
    Private Courbes As New Dictionary(Of String, Double())
    ''' <summary>
    ''' Loaded lazily by DessinePage from FileMEMBER.Logo and copied into a Bitmap so the file
    ''' stream can be closed. Dispose frees it, and Clear keeps it.
    ''' </summary>
    Private Logo As Image

#End Region

#Region "Constantes"

    ' Page A4 (mm)
    Private Const LARGEURPAGE As Single = 210.0F
    Private Const HAUTEURPAGE As Single = 297.0F
    ' Hauteur de l'en-tête et du pied de page (mm)
    Private Const HENTETE As Single = 13.0F
    Private Const HPIED As Single = 10.0F
    ' Lignes que le corps de page peut recevoir (le module coupe les pages à 52)
    Private Const NBLIGNESCORPS As Single = 54.0F
    ' Nombre de colonnes d'une ligne du texte brut
    Private Const NBCOLONNES As Integer = 100
    ' Points de la courbe d'interaction M-N
    Private Const NBPOINTSMN As Integer = 200

    ''' <summary>
    ''' The two strings have the same length, and the letter at index i of SYMBOLES is replaced by
    ''' the character at index i of GRECQUES. Example: 'a' becomes 'α' and 'p' (index 15) becomes
    ''' 'π'.
    ''' </summary>
    Private Const SYMBOLES As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Private Const GRECQUES As String = "αβχδεφγηιϕκλμνοπθρστυϖωξψζΑΒΧΔΕΦΓΗΙϑΚΛΜΝΟΠΘΡΣΤΥςΩΞΨΖ"

#End Region

#Region "Constructeur"

    ''' <summary>
    ''' The three margins are in centimetres, and the font name is used for every font that
    ''' DessinePage creates.
    ''' </summary>
    Public Sub New(ByVal Police As String, ByVal pMargeHaut As Single, ByVal pMargeGauche As Single, ByVal pMargeDroite As Single)
        NomPolice = Police
        MargeHaut = pMargeHaut
        MargeGauche = pMargeGauche
        MargeDroite = pMargeDroite
    End Sub

#End Region

#Region "Construction du document"

    Public Sub AddLigneInRapport(ByVal Ligne As String)
        ' The first line added creates the first page, so callers need not call SautePage before
        ' writing.
        If Pages.Count = 0 Then Pages.Add(New List(Of String))
        Pages(Pages.Count - 1).Add(Ligne)
    End Sub

    Public Sub SauteLigne()
        AddLigneInRapport(String.Empty)
    End Sub

    ' Une page encore vide n'est pas suivie d'une autre page vide
    Public Sub SautePage()
        ' A blank line from SauteLigne is a real item, so SauteLigne followed by SautePage does
        ' start a new page.
        If Pages.Count = 0 OrElse Pages(Pages.Count - 1).Count > 0 Then Pages.Add(New List(Of String))
    End Sub

    Public ReadOnly Property NombrePages() As Integer
        Get
            Return Pages.Count
        End Get
    End Property

    Public Sub InitialisationTitres()
        ' Resets all three counters. Callers increment IndTitre themselves before asking for a
        ' number.
        For i As Integer = 0 To IndTitre.GetUpperBound(0)
            IndTitre(i) = 0
        Next
    End Sub

    ' Numéro du titre de niveau Niveau, par exemple "2.1.3"
    Public Function GetNumerotationTitre(ByVal Niveau As Integer) As String
        Dim Numero As String = String.Empty
        ' Joins the first Niveau counters with dots. Example: with IndTitre = {2,1,3}, Niveau 2
        ' gives "2.1" and Niveau 3 gives "2.1.3". A Niveau of 0 or less gives an empty string.
        For i As Integer = 0 To Niveau - 1
            If i > 0 Then Numero &= "."
            Numero &= IndTitre(i).ToString
        Next
        Return Numero
    End Function

    ' Titres numérotés du document : texte, niveau et page (à partir de 0)
    Public Sub GetTitles(ByRef Textes() As String, ByRef Niveaux() As Integer, ByRef NumPages() As Integer, ByRef nbTitres As Integer)
        nbTitres = 0
        For p As Integer = 0 To Pages.Count - 1
            For Each Ligne As String In Pages(p)
                ' The character after "\W0" is the level and the title text is everything after
                ' it. Example: "\W02Calcul" gives level 2 and the text "Calcul".
                If Ligne.StartsWith("\W0") AndAlso Ligne.Length > 3 Then
                    ' The arrays grow by one per title through ReDim Preserve. When there are no
                    ' titles they stay as passed in and nbTitres is 0.
                    ReDim Preserve Textes(nbTitres), Niveaux(nbTitres), NumPages(nbTitres)
                    Textes(nbTitres) = Ligne.Substring(4)
                    ' Val of a non-digit character gives level 0.
                    Niveaux(nbTitres) = CInt(Val(Ligne.Substring(3, 1)))
                    NumPages(nbTitres) = p
                    nbTitres += 1
                End If
            Next
        Next
    End Sub

    Public Sub Clear()
        ' Resets pages, the interaction-curve cache, the cover flag and the title counters. The
        ' header and footer texts and the loaded logo are kept.
        Pages.Clear()
        Courbes.Clear()
        lPageGarde = False
        InitialisationTitres()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pages.Clear()
        Courbes.Clear()
        If Logo IsNot Nothing Then Logo.Dispose()
        Logo = Nothing
    End Sub

#End Region

#Region "Texte brut (mode /BATCH)"

    ''' <summary>
    ''' Appends to the caller's list. Each page gets the non-empty headers, a rule of 100 '=', the
    ''' body lines, a rule of 100 '-', the legal text if any, a footer line with the page number,
    ''' and one blank line.
    ''' </summary>
    Public Sub EcrireNote(ByVal Lignes As List(Of String))
        For p As Integer = 0 To Pages.Count - 1
            If EntetePrincipal <> String.Empty Then Lignes.Add(EntetePrincipal)
            If EnteteSecond <> String.Empty Then Lignes.Add(EnteteSecond)
            Lignes.Add(New String("="c, NBCOLONNES))

            ' Because a text line has 100 columns, the table offset in percent from "\TABLEAU n"
            ' is used directly as a count of spaces. Rangee holds the row being built and is
            ' written out at the next LTAB, at \ETA or at the end of the page.
            Dim xTableau As Integer = 0
            Dim Rangee As String = Nothing
            For Each Ligne As String In Pages(p)
                If Ligne.StartsWith("\TABLEAU") Then
                    xTableau = CInt(Val(Ligne.Substring(8)))
                ElseIf Ligne.StartsWith("LTAB") Then
                    If Rangee IsNot Nothing Then Lignes.Add(Rangee.TrimEnd)
                    ' Each LTAB starts a row indented by the table offset and opened with a bar.
                    ' Each cell then appends its text and a closing bar.
                    Rangee = New String(" "c, xTableau) & "|"
                ElseIf Ligne.StartsWith("CELL") OrElse Ligne.StartsWith("CELF") Then
                    Dim Largeur As Single, Bordure, Position As Integer, Texte As String = Nothing
                    LireCellule(Ligne, Largeur, Bordure, Position, Texte)
                    ' Cell width in percent is taken as columns, and one column is kept for the
                    ' bar. Example: a width of 20 gives 19 characters of text. Widths below 2
                    ' still give one character.
                    Dim nb As Integer = Math.Max(CInt(Largeur) - 1, 1)
                    Texte = TexteBrut(Texte).Trim
                    If Texte.Length > nb Then Texte = Texte.Substring(0, nb)
                    Select Case Position
                        Case 1
                            Texte = Texte.PadRight(nb)
                        Case 2
                            Texte = Texte.PadLeft(nb)
                        Case Else
                            ' Centring pads left to (nb + length) \ 2 and then right to nb.
                            ' Example: nb 19 and "abc" give PadLeft(11), so 8 spaces, "abc", then
                            ' 8 more spaces.
                            Texte = Texte.PadLeft((nb + Texte.Length) \ 2).PadRight(nb)
                    End Select
                    ' A cell with no preceding LTAB on this page starts its row with a bare bar
                    ' and no indent.
                    If Rangee Is Nothing Then Rangee = "|"
                    Rangee &= Texte & "|"
                ElseIf Ligne.StartsWith("\ETA") Then
                    If Rangee IsNot Nothing Then Lignes.Add(Rangee.TrimEnd)
                    Rangee = Nothing
                ElseIf Ligne.StartsWith("\TI") Then
                    Dim Texte As String = TexteBrut(Ligne.Substring(4))
                    ' Centred on 100 columns. Example: a 5-character title is padded left to
                    ' (100+5)\2 = 52, so it gets 47 leading spaces.
                    Lignes.Add(Texte.PadLeft((NBCOLONNES + Texte.Length) \ 2).TrimEnd)
                ElseIf Ligne.StartsWith("\W0") Then
                    Lignes.Add(TexteBrut(Ligne.Substring(4)))
                ElseIf Ligne.StartsWith("\TEX") Then
                    ' Substring(6) skips "\TEX" and its two indent digits. The indent is ignored
                    ' in text mode, the text is wrapped at 100 columns and a blank line follows
                    ' it.
                    For Each Morceau As String In CouperTexte(TexteBrut(Ligne.Substring(6)), NBCOLONNES)
                        Lignes.Add(Morceau)
                    Next
                    Lignes.Add(String.Empty)
                ElseIf Ligne.StartsWith("\IMG") Then
                    Dim Parties() As String = Ligne.Split(" "c)
                    ' Only the image keyword is written, as a placeholder such as "[SECTION]".
                    Lignes.Add("[" & Parties(1) & "]")
                ElseIf Ligne.StartsWith("\L") Then
                    Dim Pos As Integer = 50
                    Dim Texte As String = LireLegende(Ligne, Pos)
                    Texte = TexteBrut(Texte)
                    ' Centres the legend on column Pos. Example: Pos 50 and a 10-character legend
                    ' give 45 leading spaces. The clamp at 0 makes a long legend start at column
                    ' 0.
                    Lignes.Add(Texte.PadLeft(Math.Max(Pos - Texte.Length \ 2, 0) + Texte.Length))
                Else
                    Lignes.Add(TexteBrut(Ligne).TrimEnd)
                End If
            Next
            If Rangee IsNot Nothing Then Lignes.Add(Rangee.TrimEnd)

            Lignes.Add(New String("-"c, NBCOLONNES))
            If TextJuridique <> String.Empty Then Lignes.Add(TextJuridique)
            Dim Pied As String = TextSoftware
            If TextDeveloppement <> String.Empty Then Pied &= " - " & TextDeveloppement
            Dim NumPage As String = (p + 1).ToString & " / " & Pages.Count.ToString
            ' The page number ends at column 100 and a long footer keeps at least one space before
            ' it. Example: "3 / 12" has 6 characters, so the footer is padded to 94.
            Lignes.Add(Pied.PadRight(Math.Max(NBCOLONNES - NumPage.Length, Pied.Length + 1)) & NumPage)
            Lignes.Add(String.Empty)
        Next
    End Sub

    ' Texte d'une ligne sans ses codes ; les tabulations deviennent des espaces (100 colonnes)
    Private Function TexteBrut(ByVal Ligne As String) As String
        Dim Sortie As New System.Text.StringBuilder
        For Each Morceau As strucMorceau In Decouper(Ligne)
            ' Tab percentages are used as column numbers because a line has 100 columns. If the
            ' text already reaches that column, a single space is inserted instead, so pieces
            ' never overlap. No space is added at the very start.
            If Morceau.Tab >= 0 Then
                Dim Colonne As Integer = CInt(Morceau.Tab)
                If Sortie.Length < Colonne Then
                    Sortie.Append(" "c, Colonne - Sortie.Length)
                ElseIf Sortie.Length > 0 Then
                    Sortie.Append(" "c)
                End If
            End If
            Sortie.Append(Morceau.Texte)
        Next
        Return Sortie.ToString
    End Function

    Private Function CouperTexte(ByVal Texte As String, ByVal nbColonnes As Integer) As List(Of String)
        Dim Morceaux As New List(Of String)
        Dim Ligne As String = String.Empty
        ' Splits on single spaces, so repeated spaces give empty words that are kept as extra
        ' spaces. A word longer than nbColonnes goes on its own line and is not cut.
        For Each Mot As String In Texte.Split(" "c)
            If Ligne.Length > 0 AndAlso Ligne.Length + 1 + Mot.Length > nbColonnes Then
                Morceaux.Add(Ligne)
                Ligne = Mot
            ElseIf Ligne.Length > 0 Then
                Ligne &= " " & Mot
            Else
                Ligne = Mot
            End If
        Next
        If Ligne.Length > 0 Then Morceaux.Add(Ligne)
        Return Morceaux
    End Function

#End Region

#Region "Lecture des codes"

    ' Morceau de texte d'un même style ; Tab >= 0 : tabulation (en % de la largeur) avant le texte
    Private Structure strucMorceau
        Dim Texte As String
        Dim Tab As Single
        Dim Gras As Boolean
        Dim Italique As Boolean
        Dim Souligne As Boolean
        Dim Position As Integer   ' -1 indice, 0 normal, 1 exposant
    End Structure

    Private Function Decouper(ByVal Ligne As String) As List(Of strucMorceau)
        Dim Morceaux As New List(Of strucMorceau)
        ' Tab = -1 means no tab stop. Styles carry from Courant into Suivant, so each code changes
        ' one attribute and leaves the others as they are.
        Dim Courant As New strucMorceau With {.Texte = String.Empty, .Tab = -1}
        Dim lSymbole As Boolean
        Dim i As Integer = 0

        While i < Ligne.Length
            Dim c As Char = Ligne(i)
            ' A backslash at the end of the line, or one followed by an unknown code, falls
            ' through and is kept as literal text.
            If c = "\"c AndAlso i + 1 < Ligne.Length Then
                Dim Code As Char = Ligne(i + 1)
                Dim Suivant As strucMorceau = Courant
                Suivant.Texte = String.Empty
                Suivant.Tab = -1
                Dim lCode As Boolean = True
                Select Case Code
                    Case "T"c
                        If i + 3 < Ligne.Length AndAlso Ligne(i + 2) = "W"c Then
                            ' "\TWn" gives a tab of 4×(n−1) percent, so \TW2 gives 4 and \TW3
                            ' gives 8. The i += 2 here plus the i += 2 below skip all four
                            ' characters.
                            Suivant.Tab = 4 * (Val(Ligne(i + 3)) - 1)
                            i += 2
                        Else
                            Dim nb As Integer = 0
                            ' Reads at most two digits. Example: "\T35" is 35 percent, and in
                            ' "\T123" the tab is 12 and "3" stays as text. "\T" with no digit is
                            ' literal text.
                            While nb < 2 AndAlso i + 2 + nb < Ligne.Length AndAlso Char.IsDigit(Ligne(i + 2 + nb))
                                nb += 1
                            End While
                            If nb = 0 Then
                                lCode = False
                            Else
                                Suivant.Tab = CSng(Val(Ligne.Substring(i + 2, nb)))
                                i += nb
                            End If
                        End If
                    Case "G"c : Suivant.Gras = True
                    Case "g"c : Suivant.Gras = False
                    Case "I"c : Suivant.Italique = True
                    Case "i"c : Suivant.Italique = False
                    Case "U"c : Suivant.Souligne = True
                    Case "u"c : Suivant.Souligne = False
                    Case "-"c : Suivant.Position = -1
                    Case "+"c : Suivant.Position = 1
                    Case "="c : Suivant.Position = 0
                    ' Symbol mode lives in a local flag applied to each character, not in the
                    ' pieces, so it spans style changes until \s.
                    Case "S"c : lSymbole = True
                    Case "s"c : lSymbole = False
                    Case Else
                        lCode = False
                End Select
                If lCode Then
                    ' Empty pieces are dropped unless they carry a tab, so a tab at the end of a
                    ' line still moves the pen.
                    If Courant.Texte <> String.Empty OrElse Courant.Tab >= 0 Then Morceaux.Add(Courant)
                    Courant = Suivant
                    i += 2
                    Continue While
                End If
            End If
            ' While symbol mode is on, Latin letters are swapped for the Greek letter at the same
            ' index. Digits and punctuation pass through unchanged.
            If lSymbole AndAlso SYMBOLES.IndexOf(c) >= 0 Then c = GRECQUES(SYMBOLES.IndexOf(c))
            Courant.Texte &= c
            i += 1
        End While
        If Courant.Texte <> String.Empty OrElse Courant.Tab >= 0 Then Morceaux.Add(Courant)
        Return Morceaux
    End Function

    ' "CELL largeur bordure position :texte"
    Private Sub LireCellule(ByVal Ligne As String, ByRef Largeur As Single, ByRef Bordure As Integer, ByRef Position As Integer, ByRef Texte As String)
        ' Substring(5) skips "CELL " or "CELF ". Without " :", iTexte is −1, the length clamps to
        ' 0 and the parts become one empty string, so the width is 0 and the text is empty.
        Dim iTexte As Integer = Ligne.IndexOf(" :")
        Dim Parties() As String = Ligne.Substring(5, Math.Max(iTexte - 5, 0)).Split(" "c)
        Largeur = LireNombre(Parties(0))
        ' When the border or position token is missing, the caller's variable keeps its value,
        ' which is 0 for the locals declared by both callers.
        If Parties.Length > 1 Then Bordure = CInt(LireNombre(Parties(1)))
        If Parties.Length > 2 Then Position = CInt(LireNombre(Parties(2)))
        Texte = If(iTexte >= 0, Ligne.Substring(iTexte + 2), String.Empty)
    End Sub

    ' "\L50 texte" : position du centre (en %) puis texte
    Private Function LireLegende(ByVal Ligne As String, ByRef Pos As Integer) As String
        ' Starts after "\L" and reads any digits. Example: "\L30 Coupe" gives Pos 30 and the text
        ' "Coupe". With no digits, Pos keeps the caller's default of 50.
        Dim i As Integer = 2
        While i < Ligne.Length AndAlso Char.IsDigit(Ligne(i))
            i += 1
        End While
        If i > 2 Then Pos = CInt(Ligne.Substring(2, i - 2))
        If i < Ligne.Length AndAlso Ligne(i) = " "c Then i += 1
        Return Ligne.Substring(i)
    End Function

    ' Les nombres ont été écrits par ToString dans la culture courante
    Private Function LireNombre(ByVal Texte As String) As Single
        Dim Valeur As Single
        ' Tries the current culture first, then the invariant culture, and gives 0 when both fail.
        If Single.TryParse(Texte, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, Valeur) Then Return Valeur
        If Single.TryParse(Texte, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Valeur) Then Return Valeur
        Return 0
    End Function

#End Region

#Region "Dessin des pages"

    ''' <summary>
    ''' Dessine la page iPage (à partir de 0) dans Zone, rectangle de la page A4 entière dans les
    ''' unités de MyGr (pixels à l'écran, 1/100 de pouce à l'impression).
    ''' </summary>
    Public Sub DessinePage(ByVal MyGr As Graphics, ByVal iPage As Integer, ByVal Zone As RectangleF)
        ' An out-of-range page index draws nothing, not even the white background.
        If iPage < 0 OrElse iPage >= Pages.Count Then Exit Sub

        ' k : unités de MyGr par mm
        Dim k As Single = Zone.Width / LARGEURPAGE
        ' k converts millimetres to the units of MyGr. Example: for printing, a 210 mm page spans
        ' about 827 hundredths of an inch, so k ≈ 3.94.
        Dim x0 As Single = Zone.Left + MargeGauche * 10 * k
        Dim Largeur As Single = (LARGEURPAGE - (MargeGauche + MargeDroite) * 10) * k
        Dim yHaut As Single = Zone.Top + MargeHaut * 10 * k
        Dim yCorps As Single = yHaut + HENTETE * k
        Dim yPied As Single = Zone.Top + (HAUTEURPAGE - MargeHaut * 10 - HPIED) * k
        ' The body is divided into 54 line slots and the font size is 62% of a slot, in world
        ' units, so text scales with Zone. Example: with 1 cm margins the body is 297−10−10−13−10
        ' = 254 mm, so a slot is about 4.7 mm.
        Dim hl As Single = (yPied - yCorps) / NBLIGNESCORPS
        Dim Taille As Single = hl * 0.62F

        MyGr.FillRectangle(Brushes.White, Zone)
        MyGr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        MyGr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' En-tête : références à gauche, logo à droite
        Using fGras As New Font(NomPolice, Taille, FontStyle.Bold, GraphicsUnit.World), fNormal As New Font(NomPolice, Taille, FontStyle.Regular, GraphicsUnit.World)
            MyGr.DrawString(EntetePrincipal, fGras, Brushes.Black, x0, yHaut)
            MyGr.DrawString(EnteteSecond, fNormal, Brushes.Black, x0, yHaut + hl * 1.2F)
            ' While the logo is missing and the file exists, a load is tried on each paint.
            ' Failures are ignored and the page is drawn without the logo. The copy into a new
            ' Bitmap lets the stream close, since an image from FromStream needs its stream open.
            If Logo Is Nothing AndAlso IO.File.Exists(FileMEMBER.Logo) Then
                Try
                    Using fs As New IO.FileStream(FileMEMBER.Logo, IO.FileMode.Open, IO.FileAccess.Read), Fichier As Image = Image.FromStream(fs)
                        Logo = New Bitmap(Fichier)
                    End Using
                Catch ex As Exception
                End Try
            End If
            If Logo IsNot Nothing Then
                Dim hLogo As Single = (HENTETE - 3) * k
                ' The logo is 10 mm high and keeps its aspect ratio, and Math.Max guards against a
                ' zero height.
                Dim wLogo As Single = hLogo * Logo.Width / Math.Max(Logo.Height, 1)
                MyGr.DrawImage(Logo, x0 + Largeur - wLogo, yHaut, wLogo, hLogo)
            End If
            ' Rules are drawn 1.5 mm above the body and 1.5 mm below it.
            MyGr.DrawLine(Pens.Black, x0, yCorps - 1.5F * k, x0 + Largeur, yCorps - 1.5F * k)

            ' Pied de page
            MyGr.DrawLine(Pens.Black, x0, yPied + 1.5F * k, x0 + Largeur, yPied + 1.5F * k)
            Using fPied As New Font(NomPolice, Taille * 0.85F, FontStyle.Regular, GraphicsUnit.World)
                Dim Centre As New StringFormat With {.Alignment = StringAlignment.Center}
                Dim Droite As New StringFormat With {.Alignment = StringAlignment.Far}
                ' First footer line: the legal text, centred. Second line: software text on the
                ' left, development text centred and the page number on the right.
                MyGr.DrawString(TextJuridique, fPied, Brushes.Black, x0 + Largeur / 2, yPied + 2.5F * k, Centre)
                MyGr.DrawString(TextSoftware, fPied, Brushes.Black, x0, yPied + 2.5F * k + hl)
                MyGr.DrawString(TextDeveloppement, fPied, Brushes.Black, x0 + Largeur / 2, yPied + 2.5F * k + hl, Centre)
                MyGr.DrawString((iPage + 1).ToString & " / " & Pages.Count.ToString, fPied, Brushes.Black, x0 + Largeur, yPied + 2.5F * k + hl, Droite)
            End Using
        End Using

        ' Corps de la page
        Dim y As Single = yCorps
        ' Page de garde ne portant que ses titres : titres au tiers de la page
        If iPage = 0 AndAlso lPageGarde AndAlso Pages(0).TrueForAll(Function(l) l = String.Empty OrElse l.StartsWith("\TI")) Then y += (yPied - yCorps) * 0.3F
        Dim xTableau As Single = x0
        Dim xCellule As Single = x0
        Dim hRangee As Single = 0

        For Each Ligne As String In Pages(iPage)
            If Ligne.StartsWith("\TABLEAU") Then
                ' The table's left edge is the offset in percent of the usable width.
                xTableau = x0 + Largeur * Val(Ligne.Substring(8)) / 100
                hRangee = 0
            ElseIf Ligne.StartsWith("LTAB") Then
                y += hRangee
                Dim Parties() As String = Ligne.Split(" "c)
                ' In "LTAB x h" the third token is the row height in lines, less 0.2, with a floor
                ' of 1.2. Example: h = 2 gives 1.8 lines and h = 1 gives 1.2 lines. y moves down
                ' by the previous row's height only here or at \ETA, so all cells of a row share
                ' one top.
                hRangee = Math.Max(LireNombre(Parties(2)) - 0.2F, 1.2F) * hl
                xCellule = xTableau
            ElseIf Ligne.StartsWith("CELL") OrElse Ligne.StartsWith("CELF") Then
                Dim wCellule As Single, Bordure, Position As Integer, Texte As String = Nothing
                LireCellule(Ligne, wCellule, Bordure, Position, Texte)
                ' The width in percent of the usable width is converted to page units, and cells
                ' are laid out left to right from xTableau.
                wCellule = Largeur * wCellule / 100
                Dim Cellule As New RectangleF(xCellule, y, wCellule, hRangee)
                ' The CELF shading is painted before the borders and text so both stay visible on
                ' top of it.
                If Ligne.StartsWith("CELF") Then MyGr.FillRectangle(Brushes.Gainsboro, Cellule)
                If (Bordure And Mod_CalculationSheet.Bordures.Gauche) <> 0 Then MyGr.DrawLine(Pens.Black, Cellule.Left, Cellule.Top, Cellule.Left, Cellule.Bottom)
                If (Bordure And Mod_CalculationSheet.Bordures.Haut) <> 0 Then MyGr.DrawLine(Pens.Black, Cellule.Left, Cellule.Top, Cellule.Right, Cellule.Top)
                If (Bordure And Mod_CalculationSheet.Bordures.Droite) <> 0 Then MyGr.DrawLine(Pens.Black, Cellule.Right, Cellule.Top, Cellule.Right, Cellule.Bottom)
                If (Bordure And Mod_CalculationSheet.Bordures.Bas) <> 0 Then MyGr.DrawLine(Pens.Black, Cellule.Left, Cellule.Bottom, Cellule.Right, Cellule.Bottom)
                ' The text is measured at the same 0.9×Taille size used to draw it, and the left
                ' or right case keeps a 0.8 mm padding.
                Dim wTexte As Single = LargeurTexte(MyGr, Texte, Taille * 0.9F)
                Dim xTexte As Single
                Select Case Position
                    Case Mod_CalculationSheet.PositionTexteInCell.Gauche
                        xTexte = Cellule.Left + 0.8F * k
                    Case Mod_CalculationSheet.PositionTexteInCell.Droite
                        xTexte = Cellule.Right - 0.8F * k - wTexte
                    Case Else
                        xTexte = Cellule.Left + (wCellule - wTexte) / 2
                End Select
                ' The text is centred vertically on the assumption of one line of height hl.
                DessineTexte(MyGr, Texte, xTexte, Cellule.Top + (hRangee - hl) / 2, wCellule, Taille * 0.9F)
                xCellule += wCellule
            ElseIf Ligne.StartsWith("\ETA") Then
                y += hRangee
                hRangee = 0
            ElseIf Ligne.StartsWith("\TI") Then
                ' Level 0 is drawn at twice the normal size and advances 4 lines, and other levels
                ' are 1.5 times the size and advance 1.5 lines. The text goes through DrawString,
                ' not DessineTexte, so inline codes are not interpreted.
                Dim Niveau As Integer = CInt(Val(Ligne.Substring(3, 1)))
                Dim tTitre As Single = Taille * If(Niveau = 0, 2.0F, 1.5F)
                Using fTitre As New Font(NomPolice, tTitre, FontStyle.Bold, GraphicsUnit.World)
                    MyGr.DrawString(Ligne.Substring(4), fTitre, Brushes.Black, New RectangleF(x0, y, Largeur, hl * 4), New StringFormat With {.Alignment = StringAlignment.Center})
                End Using
                y += If(Niveau = 0, 4.0F, 1.5F) * hl
            ElseIf Ligne.StartsWith("\W0") Then
                ' The level is at least 1 and the slot height is (0.6 + 1/level) lines: 1.6 for
                ' level 1, 1.1 for level 2, about 0.93 for level 3. Each level beyond 1 indents
                ' 4%. The text is forced bold with \G and starts one line above the slot bottom,
                ' and level 1 gets a rule under it.
                Dim Niveau As Integer = Math.Max(CInt(Val(Ligne.Substring(3, 1))), 1)
                Dim hTitre As Single = (0.6F + 1.0F / Niveau) * hl
                Dim tTitre As Single = Taille * If(Niveau = 1, 1.3F, If(Niveau = 2, 1.15F, 1.0F))
                DessineTexte(MyGr, "\G" & Ligne.Substring(4), x0 + Largeur * 0.04F * (Niveau - 1), y + hTitre - hl, Largeur, tTitre)
                If Niveau = 1 Then MyGr.DrawLine(Pens.Black, x0, y + hTitre, x0 + Largeur, y + hTitre)
                y += hTitre
            ElseIf Ligne.StartsWith("\TEX") Then
                ' The two characters after "\TEX" are the indent in percent, so "\TEX10" gives
                ' 10%. The codes are stripped, the text wraps inside the remaining width, and y
                ' advances by the measured height plus half a line.
                Dim Retrait As Single = Largeur * CSng(Val(Ligne.Substring(4, 2))) / 100
                Using fTexte As New Font(NomPolice, Taille, FontStyle.Regular, GraphicsUnit.World)
                    Dim Texte As String = TexteBrut(Ligne.Substring(6))
                    Dim Taille2 As SizeF = MyGr.MeasureString(Texte, fTexte, CInt(Largeur - Retrait))
                    MyGr.DrawString(Texte, fTexte, Brushes.Black, New RectangleF(x0 + Retrait, y, Largeur - Retrait, Taille2.Height + hl))
                    y += Taille2.Height + hl * 0.5F
                End Using
            ElseIf Ligne.StartsWith("\IMG") Then
                ' "\IMG MOTCLE 0 largeur(%) hauteur(lignes) CADRE|NOCADRE argument"
                Dim Parties() As String = Ligne.Split(" "c)
                Dim wImage As Single = Largeur * LireNombre(Parties(3)) / 100
                Dim hImage As Single = LireNombre(Parties(4)) * hl
                Dim Cadre As New RectangleF(x0 + (Largeur - wImage) / 2, y, wImage, hImage)
                ' The scale k×25.4/96 is page units per 96-dpi pixel. It equals 1 when the page is
                ' shown on screen at 100%, so the drawing routines keep their pixel sizes at that
                ' zoom.
                DessineImage(MyGr, Parties(1), If(Parties.Length > 6, Parties(6), String.Empty), Cadre, k * 25.4F / 96)
                ' The frame is drawn after the image, and any token other than "CADRE" leaves the
                ' image unframed.
                If Parties(5) = "CADRE" Then MyGr.DrawRectangle(Pens.Black, Cadre.X, Cadre.Y, Cadre.Width, Cadre.Height)
                y += hImage
            ElseIf Ligne.StartsWith("\L") Then
                Dim Pos As Integer = 50
                Dim Texte As String = LireLegende(Ligne, Pos)
                ' The legend is centred on Pos percent of the usable width, using the width
                ' measured with its codes applied.
                DessineTexte(MyGr, Texte, x0 + Largeur * Pos / 100 - LargeurTexte(MyGr, Texte, Taille) / 2, y + 0.1F * hl, Largeur, Taille)
                y += 1.2F * hl
            ElseIf Ligne = String.Empty Then
                y += hl
            Else
                ' Plain lines have their codes interpreted and take one line slot each.
                DessineTexte(MyGr, Ligne, x0, y, Largeur, Taille)
                y += hl
            End If
        Next
    End Sub

    ' Dessine une ligne codée à partir de (x, y) ; les tabulations se comptent depuis x sur Largeur
    Private Function DessineTexte(ByVal MyGr As Graphics, ByVal Ligne As String, ByVal x As Single, ByVal y As Single, ByVal Largeur As Single, ByVal Taille As Single, Optional ByVal lDessin As Boolean = True) As Single
        ' With lDessin False nothing is drawn and only the advance is returned. Tab stops count
        ' from xDebut and never move the pen backwards, because of Math.Max.
        Dim xDebut As Single = x
        Dim Format As StringFormat = CType(StringFormat.GenericTypographic.Clone, StringFormat)
        ' Without MeasureTrailingSpaces the trailing space of a piece would not count, and the
        ' next piece, for example a bold one, would touch the previous word.
        Format.FormatFlags = Format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
        For Each Morceau As strucMorceau In Decouper(Ligne)
            If Morceau.Tab >= 0 Then x = Math.Max(x, xDebut + Largeur * Morceau.Tab / 100)
            If Morceau.Texte = String.Empty Then Continue For
            Dim Style As FontStyle = FontStyle.Regular
            If Morceau.Gras Then Style = Style Or FontStyle.Bold
            If Morceau.Italique Then Style = Style Or FontStyle.Italic
            If Morceau.Souligne Then Style = Style Or FontStyle.Underline
            Dim t As Single = If(Morceau.Position = 0, Taille, Taille * 0.7F)
            ' Subscripts and superscripts use 70% size. Subscripts are lowered by 0.45×Taille and
            ' superscripts raised by 0.05×Taille.
            Dim dy As Single = If(Morceau.Position = -1, Taille * 0.45F, If(Morceau.Position = 1, -Taille * 0.05F, 0))
            Using f As New Font(NomPolice, t, Style, GraphicsUnit.World)
                If lDessin Then MyGr.DrawString(Morceau.Texte, f, Brushes.Black, x, y + dy, Format)
                x += MyGr.MeasureString(Morceau.Texte, f, New PointF(0, 0), Format).Width
            End Using
        Next
        Return x - xDebut
    End Function

    Private Function LargeurTexte(ByVal MyGr As Graphics, ByVal Ligne As String, ByVal Taille As Single) As Single
        ' Passing a width of 0 collapses every tab stop onto the start, so tabs add nothing to the
        ' measured width.
        Return DessineTexte(MyGr, Ligne, 0, 0, 0, Taille, False)
    End Function

    ' Images : dessinées par les routines graphiques du programme pour la barre en cours
    ' Echelle : rapport du zoom de la page à l'écran à 100 % (96 dpi) ; les routines graphiques y dessinent leurs cotes et textes
    Private Sub DessineImage(ByVal MyGr As Graphics, ByVal MotCle As String, ByVal Argument As String, ByVal CadrePage As RectangleF, ByVal Echelle As Single)
        ' With no current member the image area stays blank, and only the frame is drawn if it is
        ' requested.
        If indMemberEnCours < 0 OrElse indMemberEnCours >= tabMembers.Count Then Exit Sub
        Dim MyMember As cls_Member = tabMembers(indMemberEnCours)
        ' The state is restored in Finally so the clip and transforms do not carry over into the
        ' rest of the page. Exceptions from the drawing routines are swallowed.
        Dim Etat As Drawing2D.GraphicsState = MyGr.Save()
        Try
            MyGr.SetClip(CadrePage)
            MyGr.TranslateTransform(CadrePage.X, CadrePage.Y)
            MyGr.ScaleTransform(Echelle, Echelle)
            ' The frame is divided by the scale so the routines receive its size in their own
            ' unscaled units.
            Dim Cadre As New RectangleF(0, 0, CadrePage.Width / Echelle, CadrePage.Height / Echelle)
            Select Case MotCle
                Case "SECTION"
                    DrawSectionProfile(MyMember.SelectedProfiles(MyMember.indNDCProfile), MyGr, Cadre.Width, Cadre.Height, False, True)
                Case "COMPOSITE"
                    DrawCompositeSection(MyMember.CompositeSection, MyGr, Cadre.Width, Cadre.Height, -1, -1, False, True, 0, 0)
                Case "COMPOSITE_MY_N", "COMPOSITE_MZ_N", "COMPOSITE_MY_N_fi", "COMPOSITE_MZ_N_fi"
                    ' The four keywords select one of two curves, My or Mz. The "_fi" variants
                    ' share the same curve and cache entries.
                    Dim lMy As Boolean = MotCle.StartsWith("COMPOSITE_MY")
                    Dim P() As Double = Nothing, Nbp() As Double = Nothing
                    Dim Np, Mmax As Double
                    CourbeInteraction(MyMember, lMy, P, Nbp, Np, Mmax)
                    DrawMNInteraction(P, Nbp, Cadre.Width, Cadre.Height, If(lMy, "My", "Mz"), True, Np, Mmax, MyGr, 0, 0)
            End Select
        Catch ex As Exception
        Finally
            MyGr.Restore(Etat)
        End Try
    End Sub

    ''' <summary>
    ''' Courbe d'interaction M-N de la section mixte, calculée comme dans frm_CalculationComposite :
    ''' N de 0 à NplRd, Np où le moment résistant revient à sa valeur sous N = 0, moment sous Np/2.
    ''' </summary>
    Private Sub CourbeInteraction(ByVal MyMember As cls_Member, ByVal lMy As Boolean, ByRef P() As Double, ByRef Nbp() As Double, ByRef Np As Double, ByRef Mmax As Double)
        Dim Cle As String = If(lMy, "MY", "MZ")
        ' The cache is keyed only by axis, through "MYP"/"MYM"/"MYX" and the MZ equivalents. Each
        ' curve is computed once per axis and reused until Clear or Dispose.
        If Courbes.ContainsKey(Cle & "P") Then
            P = Courbes(Cle & "P")
            Nbp = Courbes(Cle & "M")
            Np = Courbes(Cle & "X")(0)
            Mmax = Courbes(Cle & "X")(1)
            Exit Sub
        End If

        ' 201 points, indices 0 to NBPOINTSMN, spaced evenly from N = 0 to the plastic resistance
        ' under axial force.
        ReDim P(NBPOINTSMN), Nbp(NBPOINTSMN)
        Dim ApMax As Double
        With MyMember
            ApMax = .CompositeSection.NplRd(MyMember, .Gamma.GammaM0, 0.0#, 1.0#, 0.0#)
            For i As Integer = 0 To NBPOINTSMN
                P(i) = i / NBPOINTSMN * ApMax
                Nbp(i) = MomentResistant(MyMember, lMy, P(i))
            Next
        End With
        Np = 0
        ' Looks for the first sign change of the moment minus its value at N = 0. It starts at 2
        ' because at i = 1 the factor for index 0 is always zero and would match at once. Example:
        ' P 10→20 and moments 105→95 around 100 give Np = 10 + (−5/−10)×10 = 15. With no crossing,
        ' Np stays 0.
        For i As Integer = 2 To NBPOINTSMN
            If (Nbp(i - 1) - Nbp(0)) * (Nbp(i) - Nbp(0)) <= 0 Then
                ' Equal neighbouring moments would divide by zero, so the upper point of the
                ' interval is taken instead.
                If Nbp(i - 1) = Nbp(i) Then
                    Np = P(i)
                Else
                    Np = P(i - 1) + (Nbp(0) - Nbp(i - 1)) / (Nbp(i) - Nbp(i - 1)) * (P(i) - P(i - 1))
                End If
                Exit For
            End If
        Next
        ' The moment is evaluated at half of Np. When no crossing was found this is the moment at
        ' N = 0.
        Mmax = MomentResistant(MyMember, lMy, Np / 2)

        Courbes(Cle & "P") = P
        Courbes(Cle & "M") = Nbp
        Courbes(Cle & "X") = New Double() {Np, Mmax}
    End Sub

    Private Function MomentResistant(ByVal MyMember As cls_Member, ByVal lMy As Boolean, ByVal NEd As Double) As Double
        Dim ANP, MRd As Double
        With MyMember
            ' Each element type has one resistance routine per axis, called with no shear. ANP is
            ' discarded, and other element types return an MRd of 0.
            Select Case .ElementType
                Case Enum_ElementTypes.FullyEncased
                    If lMy Then FullyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd) Else FullyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd)
                Case Enum_ElementTypes.PartiallyEncased
                    If lMy Then PartiallyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd) Else PartiallyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd)
                Case Enum_ElementTypes.CHS_I
                    If lMy Then CircularSection_MyNVRd_CHS(MyMember, .Gamma.GammaM0, NEd, 0.0#, 1, 0, ANP, MRd) Else CircularSection_MzNVRd_CHS(MyMember, .Gamma.GammaM0, NEd, 0.0#, 1, 0, ANP, MRd)
                Case Enum_ElementTypes.Circular_I
                    If lMy Then CircularSection_MyNVRd_Circulaire(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd) Else CircularSection_MzNVRd_Circulaire(MyMember, .Gamma.GammaM0, NEd, 0, ANP, MRd)
            End Select
        End With
        Return MRd
    End Function

#End Region

End Class
