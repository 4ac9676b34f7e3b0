''' <summary>
''' Paints the splash image from top to bottom. A centred two-line caption comes first, then the
''' first three characters of the software name in a large shadowed font, then the version line. A
''' white rule follows, and finally the optional Task text in red. The form's Paint draws a
''' one-pixel black border, while the image control's Paint calls DrawSplash with the form's width
''' and height. PosY accumulates the measured text heights, so each block is placed directly below
''' the previous one.
''' </summary>
Public Class frm_SplashScreen
    ''' <summary>
    ''' When this is not empty, it is drawn in red below the rule, and it appears on the next
    ''' repaint of the image control.
    ''' </summary>
    Public Task As String = ""

    Public Sub DrawSplash(ByVal MyGr As Graphics, ByVal sWI As Single, ByVal sHI As Single)
        Dim PosX, PosY As Single

        Dim prevFntSoft1 As New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        Dim prevFntSoft As New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        Dim prevFntSoft2 As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim cSoft As String = InformationMEMBER.SoftwareName
        Dim prevSolidBrSoft As New SolidBrush(Color.DarkRed)
        Dim prevSolidBrSoft1 As New SolidBrush(Color.Gray)
        Dim sWIth1, sWIth, ExtX2, szFontHeight, ExtY As Single
        '--->Draw Name of Software
        sWIth1 = MyGr.MeasureString(cSoft.Substring(0, 1), prevFntSoft1).Width
        sWIth = MyGr.MeasureString(cSoft, prevFntSoft1).Width
        szFontHeight = MyGr.MeasureString(cSoft, prevFntSoft1).Height
        ExtX2 = MyGr.MeasureString("x", prevFntSoft1).Width * 0.33
        ExtY = MyGr.MeasureString("x", prevFntSoft).Height * 0.25
        ' Horizontal centring: for a width of 400 and text 160 wide, the text starts at 120.
        PosX = (sWI - sWIth) / 2
        PosY = 0
        Dim txt As String = "Verification of members in bending"
        MyGr.DrawString(txt, prevFntSoft2, prevSolidBrSoft _
                   , (sWI - MyGr.MeasureString(txt, prevFntSoft2).Width) / 2, PosY)
        PosY += MyGr.MeasureString(txt, prevFntSoft2).Height
        txt = "and axial compression"
        MyGr.DrawString(txt, prevFntSoft2, prevSolidBrSoft _
             , (sWI - MyGr.MeasureString(txt, prevFntSoft2).Width) / 2, PosY)
        PosY += MyGr.MeasureString(txt, prevFntSoft2).Height
        ' The light grey copies are drawn one pixel offset before the coloured copies, which then
        ' paint over them and leave a shadow.
        MyGr.DrawString(cSoft.Substring(0, 1), prevFntSoft1, Brushes.LightGray, PosX, PosY + 1)
        MyGr.DrawString(cSoft.Substring(1, 1), prevFntSoft1, Brushes.LightGray, PosX + sWIth1 - ExtX2 + 1, PosY)
        MyGr.DrawString(cSoft.Substring(2, 1), prevFntSoft1, Brushes.LightGray, PosX + sWIth1 + ExtX2 + 1, PosY)
        MyGr.DrawString(cSoft.Substring(0, 1), prevFntSoft1, Brushes.Blue, PosX, PosY)
        MyGr.DrawString(cSoft.Substring(1, 1), prevFntSoft1, prevSolidBrSoft1, PosX + sWIth1 - ExtX2, PosY)
        MyGr.DrawString(cSoft.Substring(2, 1), prevFntSoft1, Brushes.Blue, PosX + sWIth1 + ExtX2, PosY)

        PosY += szFontHeight + 1 + ExtY

        '--->Write Version
        sWIth = MyGr.MeasureString(GetVersion(), prevFntSoft).Width
        PosX = (sWI - sWIth) / 2
        ' The version is drawn first in white, offset by one pixel, then in grey on top, giving
        ' the same shadow effect.
        MyGr.DrawString(GetVersion(), prevFntSoft, Brushes.White, PosX + 1, PosY + 1)
        MyGr.DrawString(GetVersion(), prevFntSoft, prevSolidBrSoft1, PosX, PosY)
        PosY += ExtY + MyGr.MeasureString(GetVersion(), prevFntSoft).Height

        '---->Horizontal line
        MyGr.FillRectangle(Brushes.White, 21, PosY + 1, sWI - 40, 3)

        '--->Info include through event on SplashScreen
        Dim sposY23 As Single = PosY + ExtY * 2
        Dim prevFntSoft3 As New Font("Arial", 9, FontStyle.Bold)
        Dim prevSolidBrSoft2 As New SolidBrush(Color.Red)
        If Task <> "" Then
            sWIth = MyGr.MeasureString(Task, prevFntSoft3).Width
            PosX = (sWI - sWIth) / 2
            MyGr.DrawString(Task, prevFntSoft3, prevSolidBrSoft2, PosX, sposY23)
        End If

        PosY = sWI / 2 + 4 + 55

        ' Only the fonts and brushes created here are disposed; the shared Brushes members are
        ' left alone.
        prevFntSoft1.Dispose()
        prevFntSoft.Dispose()
        prevFntSoft2.Dispose()
        prevFntSoft3.Dispose()
        prevSolidBrSoft2.Dispose()
        prevSolidBrSoft.Dispose()
        prevSolidBrSoft1.Dispose()


    End Sub

    Private Sub frm_SplashScreen_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Width − 1 and Height − 1 keep the right and bottom edges of the border inside the form.
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)
    End Sub

    Private Sub img_SplashScreen_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_SplashScreen.Paint
        ' The form's size is passed, not the image control's, so the centring is relative to the
        ' whole form.
        DrawSplash(e.Graphics, Me.Width, Me.Height)
    End Sub
End Class
