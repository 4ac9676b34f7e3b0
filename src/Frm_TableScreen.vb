' Shows a splash-style panel and, on load, converts a list of files in a background worker,
' closing itself when the work ends. Load reads the table INI file into WorkingRep, nbFiles and
' Files, then starts the worker. DoWork reads those fields on the worker thread. ProgressChanged
' and RunWorkerCompleted update the bar and label, then close the form, on the UI thread.
' DrawSplash paints the software name, version and optional Task text from the picture's Paint
' event.
Imports System.Drawing
Imports System.Windows.Forms


Public Class Frm_TableScreen

    ''' <summary>
    ''' Optional project name drawn centred under the bar; when it is empty, nothing is drawn there.
    ''' </summary>
    Public Task As String = ""
    Private lAffProg As Boolean
    Private nbFiles As Integer
    Private WorkingRep As String
    Private Files As New List(Of String)
    Private Const EXTENSIONOUT As String = ".a3cr"
    Private OrangeAM As Color = Color.FromArgb(255, 65, 10)
    Private GrisFonceAM As Color = Color.FromArgb(105, 105, 105)
    Private BlueAM As Color = Color.FromArgb(92, 127, 146)


    Private Sub img_Main_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_Main.Paint
        DrawSplash(e.Graphics, img_Main.ClientRectangle.Width, img_Main.ClientRectangle.Height)
    End Sub

    ''' <summary>
    ''' Draws centred text at fixed positions going down a sWI-wide area; sHI is not read.
    ''' SoftwareName needs at least three characters, or Substring throws.
    ''' </summary>
    Public Sub DrawSplash(ByVal MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single)

        Dim SoftwareName As String
        Dim sHa, sH, sH1, sW, Marge, PX1, PX2, offset As Single
        Dim OrangeBrush, brush2, brush3 As SolidBrush
        Dim FontGeneric As New Font("Arial", 36, FontStyle.Italic Or FontStyle.Bold)
        Dim FontProjet As Font
        Dim FontVersion As New Font("Arial", 16, FontStyle.Italic Or FontStyle.Bold)

        'Lecture du nom du logiciel
        SoftwareName = InformationMEMBER.SoftwareName

        ' 1. Calcul des marges et décalages
        OrangeBrush = New SolidBrush(OrangeAM)
        brush2 = New SolidBrush(GrisFonceAM)
        brush3 = New SolidBrush(BlueAM)

        sHa = MyGr.MeasureString(SoftwareName.Substring(0, 1), FontGeneric).Width
        sW = MyGr.MeasureString(SoftwareName, FontGeneric).Width
        sH = MyGr.MeasureString(SoftwareName, FontGeneric).Height

        Marge = MyGr.MeasureString("x", FontGeneric).Width * 0.33
        sH1 = MyGr.MeasureString("x", FontVersion).Height * 0.25
        ' Centres the name horizontally: for a 300-wide area and a 120-wide name, PX1 = 90.
        PX1 = (sWI - sW) / 2

        ' 2. Diplay du nom du logiciel
        PX2 = 0

        ' Each letter is drawn first in light gray, offset by one pixel, then in colour on top to
        ' give a shadow. The second letter is pulled left and the third pushed right by Marge, a
        ' third of an "x" width.
        MyGr.DrawString(SoftwareName.Substring(0, 1), FontGeneric, Brushes.LightGray, PX1, PX2 + 1)
        MyGr.DrawString(SoftwareName.Substring(1, 1), FontGeneric, Brushes.LightGray, PX1 + sHa - Marge + 1, PX2)
        MyGr.DrawString(SoftwareName.Substring(2, 1), FontGeneric, Brushes.LightGray, PX1 + sHa + Marge + 1, PX2)

        MyGr.DrawString(SoftwareName.Substring(0, 1), FontGeneric, Brushes.Blue, PX1, PX2)
        MyGr.DrawString(SoftwareName.Substring(1, 1), FontGeneric, brush2, PX1 + sHa - Marge, PX2)
        MyGr.DrawString(SoftwareName.Substring(2, 1), FontGeneric, Brushes.Blue, PX1 + sHa + Marge, PX2)

        '3. Affichage de la version

        PX2 += 1 + sH + sH1

        sW = MyGr.MeasureString(GetVersion(), FontVersion).Width
        PX1 = (sWI - sW) / 2

        MyGr.DrawString(GetVersion(), FontVersion, Brushes.White, PX1 + 1, PX2 + 1)
        MyGr.DrawString(GetVersion(), FontVersion, brush2, PX1, PX2)

        '4. Petite bar pour l'effet

        PX2 += sH1 + MyGr.MeasureString(GetVersion(), FontVersion).Height

        ' The bar keeps a 30-pixel margin on each side, so it spans sWI - 60; the white copy one
        ' pixel lower acts as its shadow.
        MyGr.FillRectangle(Brushes.White, 31, PX2 + 1, sWI - 60, 3)
        MyGr.FillRectangle(brush3, 30, PX2, sWI - 60, 3)

        ' 5. Le nom du projet

        offset = PX2 + sH1 * 2
        FontProjet = New Font("Arial", 13, FontStyle.Bold)
        brush3.Dispose()
        brush3 = New SolidBrush(BlueAM)

        If Not Task = "" Then
            sW = MyGr.MeasureString(Task, FontProjet).Width
            PX1 = (sWI - sW) / 2

            MyGr.DrawString(Task, FontProjet, brush3, PX1, offset)
        End If

        ' Every font and brush created here is disposed; the Graphics object belongs to the caller
        ' and is left open.
        FontGeneric.Dispose()
        FontVersion.Dispose()
        FontProjet.Dispose()
        OrangeBrush.Dispose()
        brush2.Dispose()
        brush3.Dispose()

    End Sub

    Private Sub Frm_TableScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lAffProg = True
        MyBackGWork.WorkerSupportsCancellation = False
        MyBackGWork.WorkerReportsProgress = True
        etq_Table.ForeColor = BlueAM
        Call PreparePilotage()

    End Sub
    Private Sub PreparePilotage()
        Dim line As cls_LinesOfFile
        Dim iLig, iCol As Integer

        line = New cls_LinesOfFile(FileMEMBER.INITable)

        iLig = 0
        iCol = line.Lines(iLig).IndexOf("=")
        If iCol >= 0 Then
            WorkingRep = line.Lines(iLig).Substring(iCol + 1).Trim
            iLig = 1
            iCol = line.Lines(iLig).IndexOf("=")
            If iCol >= 0 Then
                nbFiles = CInt(line.Lines(iLig).Substring(iCol + 1).Trim)
                For i As Integer = 1 To nbFiles
                    iLig = 1 + i
                    Files.Add(line.Lines(iLig).Trim)
                Next
                ' The bar's maximum equals the file count because progress is reported as a file
                ' index, not a percentage.
                Pgb_Table.Maximum = nbFiles
                Pgb_Table.Minimum = 0
                Pgb_Table.Value = 0
                etq_Table.Text = ""
                MyBackGWork.RunWorkerAsync()

            End If
        End If


    End Sub
    
    Private Sub MyBackGWork_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles MyBackGWork.DoWork
        Dim fileIn, fileOut As String
        For i As Integer = 1 To nbFiles
            ' Files is zero-based while i starts at 1. Inputs use FileMEMBER.Extension, and each
            ' output keeps the same name with .a3cr in the same folder.
            fileIn = WorkingRep & "\" & Files(i - 1) & "." & FileMEMBER.Extension
            fileOut = WorkingRep & "\" & Files(i - 1) & EXTENSIONOUT
            ' Progress is reported before the file is processed, so the label names the file in
            ' progress, e.g. "Table 2 / 5" while the second file runs.
            MyBackGWork.ReportProgress(i)
            Call TraitePoutreInTable(fileIn, fileOut)
        Next i
    End Sub

    Private Sub MyBackGWork_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles MyBackGWork.ProgressChanged
        Pgb_Table.Value = e.ProgressPercentage
        etq_Table.Text = "Table " & e.ProgressPercentage & " / " & nbFiles
        Pgb_Table.Refresh()
        etq_Table.Refresh()
    End Sub
    Private Sub MyBackGWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MyBackGWork.RunWorkerCompleted
        ' An exception raised while processing stops the loop and arrives here as e.Error; the
        ' form closes either way.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.Close()
    End Sub

End Class
