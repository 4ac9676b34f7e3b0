''' <summary>
''' Fenêtre de la fiche de calculs (MyNote) : montre les pages dessinées par
''' cls_CalculationSheet.DessinePage, les feuillette, les imprime (PrintDialog / PrintDocument) et
''' les envoie à l'imprimante "Microsoft Print to PDF" (Btn_ToPDF, montré par VerificationExportPDF).
''' Taille, position, zoom et liste des titres sont gardés dans Mod_CalculationSheet d'une ouverture
''' à l'autre.
''' </summary>
Public Class frm_CalculationSheet

#Region "Variables"

    ''' <summary>
    ''' Zero-based index of the page on screen; AfficherPage always clamps it to the sheet's page
    ''' range before storing it.
    ''' </summary>
    Private indPage As Integer
    ''' <summary>
    ''' Zero-based index of the next page to print, set by PrintDoc_BeginPrint and advanced by
    ''' PrintDoc_PrintPage.
    ''' </summary>
    Private indPrint As Integer
    Private indLastPrint As Integer
    ''' <summary>
    ''' Page index for each title, in the same order as Lst_Titles, so a list position can be used
    ''' directly as an index here.
    ''' </summary>
    Private NumPagesTitres() As Integer

#End Region

#Region "Chargement et fermeture"

    Private Sub frm_CalculationSheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Taille et position de la dernière ouverture
        If WidthForm > 0 AndAlso HeightForm > 0 Then
            ' Without a Manual start position, Windows Forms would ignore the saved Location.
            Me.StartPosition = FormStartPosition.Manual
            Me.Size = New Size(WidthForm, HeightForm)
            Me.Location = LocationForm
        End If
        If lMaximised Then Me.WindowState = FormWindowState.Maximized
        If WidthNavPane > 0 Then Split_Sheet.SplitterDistance = WidthNavPane
        Btn_NavPane.Checked = lNavPane
        Split_Sheet.Panel1Collapsed = Not lNavPane

        ' Niveau Perso : le contenu se choisit dans frm_NDCperso (Btn_Perso)
        Btn_Perso.Visible = (InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Perso)
        AfficherTitres()
        ' A zoom of zero or below would give the page no size, so it falls back to 100.
        If ZoomValue <= 0 Then ZoomValue = 100
        Dim iZoom As Integer = Cmb_Zoom.Items.IndexOf(ZoomValue.ToString & " %")
        ' The combo items are texts such as "150 %", so the saved zoom is looked up by that text;
        ' if it is missing, 100 % is selected instead.
        Cmb_Zoom.SelectedIndex = If(iZoom >= 0, iZoom, Cmb_Zoom.Items.IndexOf("100 %"))

        AfficherPage(0)

    End Sub

    Private Sub AfficherTitres()
        ' Titres du document
        Dim Textes() As String = Nothing
        Dim Niveaux() As Integer = Nothing
        Dim nbTitres As Integer
        ' Upper bound -1 gives three empty arrays, so no title from an earlier call is left in
        ' NumPagesTitres.
        ReDim Textes(-1), Niveaux(-1), NumPagesTitres(-1)
        MyNote.GetTitles(Textes, Niveaux, NumPagesTitres, nbTitres)
        Lst_Titles.Items.Clear()
        For i As Integer = 0 To nbTitres - 1
            ' Each level below the first is indented by three spaces. Example: a level-3 title
            ' gets 6 leading spaces, and a level-1 title gets none.
            Lst_Titles.Items.Add(New String(" "c, 3 * (Niveaux(i) - 1)) & Textes(i))
        Next
    End Sub

    ' Fiche personnalisée : les choix de frm_NDCperso (NDCperso de la barre) refont la fiche
    Private Sub Btn_Perso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Perso.Click
        frm_NDCperso.ShowDialog(Me)
        frm_NDCperso.Dispose()
        ' The sheet is rebuilt from the new choices, so the titles and page count can change; both
        ' are refreshed and the view goes back to the first page.
        CreateCalculationSheet(tabMembers(indMemberEnCours), True)
        AfficherTitres()
        AfficherPage(0)
    End Sub

    Private Sub frm_CalculationSheet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        lMaximised = (Me.WindowState = FormWindowState.Maximized)
        ' Bounds are saved only in the Normal state, so a maximized or minimized window does not
        ' overwrite the restored size and position.
        If Me.WindowState = FormWindowState.Normal Then
            WidthForm = Me.Width
            HeightForm = Me.Height
            LocationForm = Me.Location
        End If
        lNavPane = Btn_NavPane.Checked
        WidthNavPane = Split_Sheet.SplitterDistance
    End Sub

    Private Sub Btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

#End Region

#Region "Affichage des pages"

    Private Sub AfficherPage(ByVal iPage As Integer)
        ' Example: with 5 pages, 7 becomes 4 and -1 becomes 0. With no pages, the index is still
        ' 0.
        indPage = Math.Max(0, Math.Min(iPage, MyNote.NombrePages - 1))
        Lbl_Page.Text = (indPage + 1).ToString & " / " & MyNote.NombrePages.ToString
        Btn_First.Enabled = indPage > 0
        Btn_Previous.Enabled = indPage > 0
        Btn_Next.Enabled = indPage < MyNote.NombrePages - 1
        Btn_Last.Enabled = indPage < MyNote.NombrePages - 1

        ' Page A4 à l'échelle du zoom
        Dim Dpi As Single
        Using MyGr As Graphics = Me.CreateGraphics()
            Dpi = MyGr.DpiX
        End Using
        ' 210 mm divided by 25.4 gives the A4 width in inches, which is then scaled by DPI and
        ' zoom. Example: 96 dpi at 100 % gives 793.7, rounded to 794 pixels.
        Dim Largeur As Integer = CInt(210 / 25.4 * Dpi * ZoomValue / 100)
        Pic_Page.Size = New Size(Largeur, CInt(Largeur * RAPPORTA4))
        Pic_Page.Invalidate()
    End Sub

    Private Sub Pic_Page_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pic_Page.Paint
        MyNote.DessinePage(e.Graphics, indPage, New RectangleF(0, 0, Pic_Page.Width, Pic_Page.Height))
    End Sub

    Private Sub Btn_First_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_First.Click
        AfficherPage(0)
    End Sub

    Private Sub Btn_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Previous.Click
        AfficherPage(indPage - 1)
    End Sub

    Private Sub Btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Next.Click
        AfficherPage(indPage + 1)
    End Sub

    Private Sub Btn_Last_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Last.Click
        AfficherPage(MyNote.NombrePages - 1)
    End Sub

    Private Sub frm_CalculationSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.PageDown
                AfficherPage(indPage + 1)
                e.Handled = True
            Case Keys.PageUp
                AfficherPage(indPage - 1)
                e.Handled = True
        End Select
    End Sub

    Private Sub Cmb_Zoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmb_Zoom.SelectedIndexChanged
        ' Val reads only the leading number, so "150 %" gives 150.
        ZoomValue = CInt(Val(Cmb_Zoom.Text))
        AfficherPage(indPage)
    End Sub

    Private Sub Btn_NavPane_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_NavPane.Click
        Split_Sheet.Panel1Collapsed = Not Btn_NavPane.Checked
    End Sub

    Private Sub Lst_Titles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lst_Titles.SelectedIndexChanged
        ' Clearing the list in AfficherTitres sets SelectedIndex to -1, which this guard skips.
        If Lst_Titles.SelectedIndex >= 0 Then AfficherPage(NumPagesTitres(Lst_Titles.SelectedIndex))
    End Sub

#End Region

#Region "Impression"

    Private Sub Btn_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Print.Click
        Using MyDialog As New PrintDialog
            MyDialog.Document = PrintDoc
            MyDialog.UseEXDialog = True
            MyDialog.AllowSomePages = True
            ' The range is reset to the whole sheet each time, since the page count can differ
            ' from the last print.
            PrintDoc.PrinterSettings.MinimumPage = 1
            PrintDoc.PrinterSettings.MaximumPage = MyNote.NombrePages
            PrintDoc.PrinterSettings.FromPage = 1
            PrintDoc.PrinterSettings.ToPage = MyNote.NombrePages
            ' Without a printer (InvalidPrinterException) the message is shown and the sheet stays open.
            Try
                If MyDialog.ShowDialog(Me) = DialogResult.OK Then PrintDoc.Print()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
            End Try
        End Using
    End Sub

    Private Sub Btn_ToPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_ToPDF.Click
        ' No dialog is shown. The printer name stays set on PrintDoc, so a later Print dialog
        ' starts from that printer.
        PrintDoc.PrinterSettings.PrinterName = PrintPDFName
        PrintDoc.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        PrintDoc.Print()
    End Sub

    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        indPrint = 0
        indLastPrint = MyNote.NombrePages - 1
        If PrintDoc.PrinterSettings.PrintRange = Printing.PrintRange.SomePages Then
            ' Page numbers in the dialog start at 1 and indices start at 0. Example: pages 2 to 4
            ' of 10 give indPrint 1 and indLastPrint 3.
            indPrint = Math.Max(PrintDoc.PrinterSettings.FromPage - 1, 0)
            indLastPrint = Math.Min(PrintDoc.PrinterSettings.ToPage - 1, MyNote.NombrePages - 1)
        End If
    End Sub

    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        ' La page A4 occupe la feuille (unités : 1/100 de pouce, origine au coin de la zone imprimable)
        Dim k As Single = Math.Min(e.PageBounds.Width / 210.0F, e.PageBounds.Height / 297.0F)
        ' The negative hard margins move the drawing origin back from the printable-area corner to
        ' the physical corner of the sheet.
        Dim Zone As New RectangleF(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY, 210.0F * k, 297.0F * k)
        MyNote.DessinePage(e.Graphics, indPrint, Zone)
        indPrint += 1
        ' Printing stops once indPrint passes indLastPrint. Example: from 1 to 3 prints three
        ' pages.
        e.HasMorePages = indPrint <= indLastPrint
    End Sub

#End Region

End Class
