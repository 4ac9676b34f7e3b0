Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C
Imports System.Drawing.Drawing2D
Imports System.Drawing

Partial Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

#End Region

#Region "Déclaration des variables de langue"

#End Region

#Region "Méthodes privées"

    ''' <summary>
    ''' Draws a two-line legend in the top-right corner, a red dot for enabled lateral restraints
    ''' and a light green dot for disabled ones. It only draws for steel members bent about yy, the
    ''' same condition img_MAIN_Paint checks before calling it.
    ''' </summary>
    Private Sub ShowRestraintNotice(ByRef MyGr As Graphics, ByVal sWI As Integer, ByVal sHI As Integer)

        Dim MyMember As cls_Member = tabMembers(indMemberEnCours)

        If MyMember.BendingAxis = Enum_BendingAxis.yy AndAlso MyMember.ElementType = Enum_ElementTypes.Steel Then
            Dim MyBrush As New SolidBrush(Color.Blue)
            ' The legend is right-aligned on the wider of the two labels so both dots share one
            ' column; e.g. sWI = 600 with labels 90 and 120 wide puts the dots at x = 430 and the
            ' text at 440 + Height/2.
            Dim lMaxSize As Integer = Math.Max(MyGr.MeasureString(str_EnabledRestraint, MyFontCotation).Width, MyGr.MeasureString(str_DisabledRestraint, MyFontCotation).Width)
            Dim Height As Integer = MyGr.MeasureString("A", MyFontCotation).Height
            ' Each dot is half a text line across and sits a quarter line below y = 10 or y = 30,
            ' which centres it on the label drawn at that y.
            Dim sHmoiti As Single = Height / 2
            MyGr.FillEllipse(Brushes.Red, sWI - 50 - lMaxSize, CInt(10 + sHmoiti / 2), sHmoiti, sHmoiti)
            ' A full 360-degree arc gives each filled dot a black outline.
            MyGr.DrawArc(Pens.Black, sWI - 50 - lMaxSize, CInt(10 + sHmoiti / 2), sHmoiti, sHmoiti, 0, 360)
            MyGr.DrawString(str_EnabledRestraint, MyFontNormal, MyBrush, CSng(sWI - 40 - lMaxSize + Height / 2), 10)
            MyGr.FillEllipse(Brushes.LightGreen, sWI - 50 - lMaxSize, CInt(30 + sHmoiti / 2), sHmoiti, sHmoiti)
            MyGr.DrawArc(Pens.Black, sWI - 50 - lMaxSize, CInt(30 + sHmoiti / 2), sHmoiti, sHmoiti, 0, 360)
            MyGr.DrawString(str_DisabledRestraint, MyFontNormal, MyBrush, CSng(sWI - 40 - lMaxSize + Height / 2), 30)
            MyBrush.Dispose()
        End If

        MyMember = Nothing

    End Sub

    ''' <summary>
    ''' Draws the member title centred at the top, coloured by element type, and a small axis triad
    ''' in the bottom-left corner. Everything is in untransformed screen coordinates, because
    ''' img_MAIN_Paint calls this before any rotation.
    ''' </summary>
    Private Sub ShowCoordinatesSystem(ByRef MyGr As Graphics)

        Dim RectHeight As Integer
        Dim RectLeft As Integer
        Dim RectWidth As Integer

        Dim MyBrushBLUE As New SolidBrush(Color.Blue)
        Dim MyBrushRED As New SolidBrush(Color.Red)
        Dim MyBrushGREEN As New SolidBrush(Color.Green)
        Dim myFont As Font
        Dim myPenGREEN As New Pen(Color.Green, 2)
        Dim myPenBLUE As New Pen(Color.Blue, 2)
        Dim myPenRED As New Pen(Color.Red, 2)
        Dim Axe As String

        RectHeight = img_MAIN.Height
        RectLeft = img_MAIN.Left
        RectWidth = img_MAIN.Width

        myFont = New Font("Arial", 10, FontStyle.Bold)

        Axe = String.Empty
        ' The title names the element family. Steel members also get their profile family in
        ' brackets, and a profile type not listed leaves empty brackets.
        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.Steel
                Axe = str_Steel.ToUpper() & " ("
                Select Case tabMembers(indMemberEnCours).Section.TypeOfProfile
                    Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                        Axe &= str_I.ToUpper()
                    Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                        Axe &= str_CHS.ToUpper()
                    Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions
                        Axe &= str_SHS.ToUpper()
                    Case enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.RHS_Dimensions
                        Axe &= str_RHS.ToUpper()
                End Select
                Axe &= ")"
                ' The title is centred by subtracting its measured width from the picture width
                ' and halving the rest; e.g. width 800 and text 200 wide put it at x = 300.
                MyGr.DrawString(Axe, myFont, MyBrushBLUE, (RectWidth - MyGr.MeasureString(Axe, myFont).Width) / 2, 10)
            Case Enum_ElementTypes.FullyEncased
                Axe = str_Fully.ToUpper()
                MyGr.DrawString(Axe, myFont, MyBrushRED, (RectWidth - MyGr.MeasureString(Axe, myFont).Width) / 2, 10)
            Case Enum_ElementTypes.PartiallyEncased
                Axe = str_Partially.ToUpper()
                MyGr.DrawString(Axe, myFont, MyBrushGREEN, (RectWidth - MyGr.MeasureString(Axe, myFont).Width) / 2, 10)
            Case Enum_ElementTypes.CHS_I
                Axe = str_CompositeColumn.ToUpper() & " (" & str_CHS.ToUpper() & ")"
                MyGr.DrawString(Axe, myFont, MyBrushBLUE, (RectWidth - MyGr.MeasureString(Axe, myFont).Width) / 2, 10)
            Case Enum_ElementTypes.Circular_I
                Axe = str_CompositeColumn.ToUpper() & " (" & str_CirSection.ToUpper() & ")"
                MyGr.DrawString(Axe, myFont, MyBrushBLUE, (RectWidth - MyGr.MeasureString(Axe, myFont).Width) / 2, 10)
        End Select
        myFont.Dispose()

        ' For horizontal members X runs right from (30, H-45). For yy bending the vertical axis is
        ' blue and labelled Z, and Y is written at the origin; otherwise the vertical axis is red
        ' and labelled Y, and Z is written at the origin.
        If tabMembers(indMemberEnCours).Orientation = Enum_Orientation.Horizontal Then

            'Axe X
            MyGr.DrawLine(myPenGREEN, 30, RectHeight - 45, 80, RectHeight - 45)
            MyGr.DrawString("X", MyFontBold, MyBrushGREEN, 80 - MyFontBold.Size, RectHeight - 45)

            If tabMembers(indMemberEnCours).BendingAxis = Enum_BendingAxis.yy Then
                'Axe Y
                MyGr.DrawLine(myPenBLUE, 30, RectHeight - 45, 30, RectHeight - 95)
                MyGr.DrawString("Y", MyFontBold, MyBrushRED, 30, RectHeight - 45)
                'Axe Z
                MyGr.DrawString("Z", MyFontBold, MyBrushBLUE, 30, RectHeight - 95)
            Else
                'Axe Y
                MyGr.DrawLine(myPenRED, 30, RectHeight - 45, 30, RectHeight - 95)
                MyGr.DrawString("Y", MyFontBold, MyBrushRED, 30, RectHeight - 95)
                'Axe Z
                MyGr.DrawString("Z", MyFontBold, MyBrushBLUE, 30, RectHeight - 45)
            End If
        Else
            'Axe X
            MyGr.DrawLine(myPenGREEN, 80, RectHeight - 20, 80, RectHeight - 70)
            ' For vertical members X points up from (80, H-20) and the horizontal leg is Z for yy
            ' bending and Y otherwise, matching the member turned upright by img_MAIN_Paint.
            MyGr.DrawString("X", MyFontBold, MyBrushGREEN, 80, RectHeight - 70)
            'Axe Y ou Z
            If tabMembers(indMemberEnCours).BendingAxis = Enum_BendingAxis.yy Then
                'Axe Z
                MyGr.DrawLine(myPenBLUE, 30, RectHeight - 20, 80, RectHeight - 20)
                MyGr.DrawString("Z", MyFontBold, MyBrushBLUE, 30, RectHeight - 20)
                'Axe Y
                MyGr.DrawString("Y", MyFontBold, MyBrushRED, 80 - MyFontBold.Size / 2, RectHeight - 20)
            Else
                'Axe Y
                MyGr.DrawLine(myPenRED, 30, RectHeight - 20, 80, RectHeight - 20)
                MyGr.DrawString("Y", MyFontBold, MyBrushRED, 30, RectHeight - 20)
                'Axe Z
                MyGr.DrawString("Z", MyFontBold, MyBrushBLUE, 80 - MyFontBold.Size / 2, RectHeight - 20)
            End If
        End If

        ' Every pen and brush made above is released here. The shared fonts MyFontBold and
        ' MyFontNormal are not created here, so they are left alone.
        myPenBLUE.Dispose()
        myPenRED.Dispose()
        myPenGREEN.Dispose()
        MyBrushBLUE.Dispose()
        MyBrushGREEN.Dispose()
        MyBrushRED.Dispose()

    End Sub

    ''' <summary>
    ''' Paints the current member. Overlays in screen coordinates come first, then the member
    ''' drawing, which for vertical members is rotated so that cls_Member.Draw can always lay the
    ''' member out along its own x axis. The status line is then refreshed so its peak values follow
    ''' the same member and load case.
    ''' </summary>
    Private Sub img_MAIN_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_MAIN.Paint

        Dim sAffichage As strucAffichage = Nothing

        ' The guard skips painting when no member is selected or the index is past the end of
        ' tabMembers, e.g. while tabs are being closed.
        If img_MAIN.Visible AndAlso indMemberEnCours > -1 AndAlso tabMembers.Count > 0 AndAlso tabMembers.Count > indMemberEnCours Then

            If AboveStatusbar_Reference.BorderStyle = Border3DStyle.SunkenOuter Then
                ShowReferences(e.Graphics)
            End If
            ' The references, title, axes and legend are drawn before RotateTransform, so they
            ' stay upright whatever the member's orientation.
            ShowCoordinatesSystem(e.Graphics)

            Dim MyMember As cls_Member = tabMembers(indMemberEnCours)

            If AboveStatusbar_Restraints.BorderStyle = Border3DStyle.SunkenOuter AndAlso MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.BendingAxis = Enum_BendingAxis.yy Then
                ShowRestraintNotice(e.Graphics, img_MAIN.Width, img_MAIN.Height)
            End If

            Select Case MyMember.Orientation
                Case Enum_Orientation.Vertical
                    ' A -90 degree rotation maps (x, y) to (y, -x), and the appended translation
                    ' then moves that by ((W-H)/2, H). For W = 800 and H = 500 the member's start
                    ' (0,0) lands at (150, 500) at the bottom and its end (500,0) at (150, 0) at
                    ' the top, inside a 500-wide square centred horizontally.
                    e.Graphics.RotateTransform(-90)
                    e.Graphics.TranslateTransform((img_MAIN.Width - img_MAIN.Height) / 2, img_MAIN.Height, System.Drawing.Drawing2D.MatrixOrder.Append)
                    ' The picture height is passed as both the length and the height, because the
                    ' rotated drawing must fit the H by H square. The toggle states go in as
                    ' booleans built from the SunkenOuter test.
                    MyMember.Draw(e.Graphics, sAffichage, img_MAIN.Height, img_MAIN.Height, cmb_LoadCases.SelectedIndex, AboveStatusbar_Dimension.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Supports.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Restraints.BorderStyle = Border3DStyle.SunkenOuter, -1, -1, -1, -1, -1, -1, Nothing, Enum_Windows.Main, , , AboveStatusbar_V.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_M.BorderStyle = Border3DStyle.SunkenOuter, , , , , , , CType(cmb_BendingAxis.SelectedIndex, Enum_BendingAxis))
                Case Enum_Orientation.Horizontal
                    MyMember.Draw(e.Graphics, sAffichage, img_MAIN.Width, img_MAIN.Height, cmb_LoadCases.SelectedIndex, AboveStatusbar_Dimension.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Supports.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_Restraints.BorderStyle = Border3DStyle.SunkenOuter, -1, -1, -1, -1, -1, -1, Nothing, Enum_Windows.Main, , , AboveStatusbar_V.BorderStyle = Border3DStyle.SunkenOuter, AboveStatusbar_M.BorderStyle = Border3DStyle.SunkenOuter, , , , , , , CType(cmb_BendingAxis.SelectedIndex, Enum_BendingAxis))
            End Select

            ' The status line shows N, V and M for the same load case, so it is repainted every
            ' time the drawing is.
            pic_StatusLine.Invalidate()

            MyMember = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Makes the chosen tab the current member and brings the window title, the menu captions, the
    ''' load-case list and the section-dependent buttons into line with it.
    ''' </summary>
    Private Sub TabPage_Member_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage_Member.SelectedIndexChanged

        'Onglet de membre en cours
        indMemberEnCours = TabPage_Member.SelectedIndex

        If TabPage_Member.TabPages.Count > 0 Then
            'Traitement sur le menu fichier
            Me.Text = InformationMEMBER.SoftwareName & " - " & tabMembers(indMemberEnCours).Title

            Dim infoMemberTitle As String

            'Paramétrage des menus
            infoMemberTitle = mnu_File_Duplicate.Text
            ' The first word of the caption is kept and the member title after it is replaced,
            ' e.g. "Duplicate Beam 1" becomes "Duplicate Column 2". The caption must contain a
            ' space for this to work.
            mnu_File_Duplicate.Text = infoMemberTitle.Substring(0, infoMemberTitle.IndexOf(" ")) & " " & tabMembers(indMemberEnCours).Title
            cmnu_TabMembers_Duplicate.Text = mnu_File_Duplicate.Text
            infoMemberTitle = mnu_File_Close.Text
            mnu_File_Close.Text = infoMemberTitle.Substring(0, infoMemberTitle.IndexOf(" ")) & " " & tabMembers(indMemberEnCours).Title
            ' The tab context menu mirrors the File menu captions exactly.
            cmnu_TabMembers_Close.Text = mnu_File_Close.Text

            ' The load-case list is rebuilt before the section button states are set, so both
            ' reflect the new member before the redraw.
            AboveStatusbar_LoadCases_Changed()
            ButtonsForCompositeSection()
            ButtonsForHollowSections()
        End If

        ' The redraw runs even when no tabs remain, so the picture is repainted with nothing on
        ' it.
        img_MAIN.Invalidate()

    End Sub

    Private Sub cmb_BendingAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_BendingAxis.SelectedIndexChanged
        img_MAIN.Invalidate()
    End Sub

#End Region

#Region "Barre au dessus de la barre de status"

    ''' <summary>
    ''' Sets each layer toggle's tooltip from its current state: a hidden (RaisedInner) layer offers
    ''' "Show …" and a visible one offers "Hide …".
    ''' </summary>
    Private Sub GestionLangue_AboveStatusBar()
        If AboveStatusbar_Reference.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Reference.ToolTipText = str_Show & " " & str_References
        Else
            AboveStatusbar_Reference.ToolTipText = str_Hide & " " & str_References
        End If

        If AboveStatusbar_Dimension.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Dimension.ToolTipText = str_Show & " " & str_Dimensions
        Else
            AboveStatusbar_Dimension.ToolTipText = str_Hide & " " & str_Dimensions
        End If

        If AboveStatusbar_Supports.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Supports.ToolTipText = str_Show & " " & str_Supports
        Else
            AboveStatusbar_Supports.ToolTipText = str_Hide & " " & str_Supports
        End If

        If AboveStatusbar_Restraints.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Restraints.ToolTipText = str_Show & " " & str_LateralRestraints
        Else
            AboveStatusbar_Restraints.ToolTipText = str_Hide & " " & str_LateralRestraints
        End If

        If AboveStatusbar_Loads.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_Loads.ToolTipText = str_Show & " " & str_Loads
        Else
            AboveStatusbar_Loads.ToolTipText = str_Hide & " " & str_Loads
        End If

        If AboveStatusbar_M.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_M.ToolTipText = str_Show & " " & str_DiagramM
        Else
            AboveStatusbar_M.ToolTipText = str_Hide & " " & str_DiagramM
        End If

        If AboveStatusbar_V.BorderStyle = Border3DStyle.RaisedInner Then
            AboveStatusbar_V.ToolTipText = str_Show & " " & str_DiagramV
        Else
            AboveStatusbar_V.ToolTipText = str_Hide & " " & str_DiagramV
        End If

        ' The load-case list is rebuilt as well, so its labels use the current str_LoadCase.
        AboveStatusbar_LoadCases_Changed()

    End Sub

    Private Sub AboveStatusbar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles AboveStatusbar.Paint

        ' Fills the strip with a vertical gradient from ControlLight at the top to White at the
        ' bottom, covering its whole client area.
        Dim MyDegrade As New LinearGradientBrush(AboveStatusbar.ClientRectangle, SystemColors.ControlLight, Color.White, LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(MyDegrade, 0, 0, AboveStatusbar.Width, AboveStatusbar.Height)
        MyDegrade.Dispose()

    End Sub

    ''' <summary>
    ''' Flips the clicked diagram toggle between shown and hidden, then updates the load-case
    ''' selector, the tooltips and the drawing.
    ''' </summary>
    Private Sub AboveStatusbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboveStatusbar_M.Click, AboveStatusbar_V.Click, AboveStatusbar_Dimension.Click, AboveStatusbar_Loads.Click, AboveStatusbar_Reference.Click, AboveStatusbar_Restraints.Click, AboveStatusbar_Supports.Click

        ' sender is typed Object, so BorderStyle is looked up at run time. This works for any
        ' toggle label routed here.
        If sender.BorderStyle = Border3DStyle.RaisedInner Then
            sender.BorderStyle = Border3DStyle.SunkenOuter
        Else
            sender.BorderStyle = Border3DStyle.RaisedInner
        End If

        ' The load-case selector is only useful while loads or a diagram is shown, since those are
        ' the only layers that depend on the chosen case.
        cmb_LoadCases.Visible = (AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter) OrElse _
                                (AboveStatusbar_M.BorderStyle = Border3DStyle.SunkenOuter) OrElse _
                                (AboveStatusbar_V.BorderStyle = Border3DStyle.SunkenOuter)

        ' The tooltips are refreshed after the toggle so they offer the opposite action.
        GestionLangue_AboveStatusBar()
        img_MAIN.Invalidate()

    End Sub

    Private Sub AboveStatusbar_LoadCases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_LoadCases.SelectedIndexChanged

        ' Storing the choice on the member lets AboveStatusbar_LoadCases_Changed restore it when
        ' the user returns to this member's tab.
        tabMembers(indMemberEnCours).indLoadCaseEnCours = cmb_LoadCases.SelectedIndex
        img_MAIN.Invalidate()

    End Sub

    ''' <summary>
    ''' Refills the load-case selector from the current member and reselects that member's stored
    ''' case. It does nothing when there are no members.
    ''' </summary>
    Public Sub AboveStatusbar_LoadCases_Changed()

        If tabMembers.Count > 0 Then
            cmb_LoadCases.Items.Clear()

            For i As Integer = 0 To tabMembers(indMemberEnCours).LoadCases.Count - 1 Step 1
                ' & binds more loosely than + in VB, so i + 1 is added first and the list is
                ' numbered from 1; index 0 reads str_LoadCase & " 1".
                cmb_LoadCases.Items.Add(str_LoadCase & " " & i + 1)
            Next i

            ' The stored index must be -1 or within the new item count, otherwise ComboBox rejects
            ' it with ArgumentOutOfRangeException.
            cmb_LoadCases.SelectedIndex = tabMembers(indMemberEnCours).indLoadCaseEnCours
        End If

    End Sub

#End Region

#Region "MODE EXPERT"

    'Gestion du mode expert
    Private Sub ActiveModeExpert()

        ' The user-language menu needs expert mode and also both user language files to exist on
        ' disk.
        mnu_Tools_UserLanguage.Visible = (InformationMEMBER.lExpertMode AndAlso System.IO.File.Exists(FileMEMBER.LangueUser) AndAlso System.IO.File.Exists(FileMEMBER.LangueNDCUser))
        StatusBar_Expert.Visible = InformationMEMBER.lExpertMode
        mnu_Tools_DatabaseOptions.Visible = InformationMEMBER.lExpertMode

        'Instructions spécifiques au MODE EXPERT
        If InformationMEMBER.lExpertMode Then
            ' Expert mode swaps the whole set of database options the program uses, not just what
            ' the menus show.
            OptionsDataBase = OptionsDataBaseExpert
        Else
            OptionsDataBase = OptionsDataBaseDefault
        End If

    End Sub

    Private Sub mnu_Tools_DatabaseOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Tools_DatabaseOptions.Click

        ' The VB default form instance is shown modally and then disposed, so the next use creates
        ' a fresh dialog.
        frm_DatabaseOptions.ShowDialog()
        frm_DatabaseOptions.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Writes one status line for the selected load case: N, then optionally Vmax and Mmax with the
    ''' position where each occurs. Segments are drawn one by one in separate colours.
    ''' </summary>
    Private Sub pic_StatusLine_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_StatusLine.Paint
        ' The guard also needs a valid selected load case, because every value below is read
        ' through cmb_LoadCases.SelectedIndex.
        If img_MAIN.Visible AndAlso indMemberEnCours > -1 AndAlso tabMembers.Count > 0 AndAlso tabMembers.Count > indMemberEnCours _
            AndAlso tabMembers(indMemberEnCours).LoadCases.Count > 0 _
            AndAlso tabMembers(indMemberEnCours).LoadCases.Count > cmb_LoadCases.SelectedIndex AndAlso cmb_LoadCases.SelectedIndex > -1 Then
            If AboveStatusbar_Loads.BorderStyle = Border3DStyle.SunkenOuter OrElse _
               AboveStatusbar_M.BorderStyle = Border3DStyle.SunkenOuter OrElse _
               AboveStatusbar_V.BorderStyle = Border3DStyle.SunkenOuter Then

                Dim LoadCasesBrush As New SolidBrush(Color.Blue)
                Dim VBrush As New SolidBrush(Color.DarkGreen)
                Dim MBrush As New SolidBrush(Color.DarkRed)

                Dim strTemp As String = String.Empty
                Dim lFoo As String = String.Empty
                ' The width of one "A" is the left margin, and the height of one "A" sets the
                ' baselines: 0.5 of it for normal text and 0.8 for the lowered "max".
                Dim lHeight As Double = e.Graphics.MeasureString("A", MyFontCotation).Height
                Dim lWidth As Double = e.Graphics.MeasureString("A", MyFontCotation).Width
                Dim MyMember As cls_Member = tabMembers(indMemberEnCours)
                Dim lZZ As Boolean = cmb_BendingAxis.SelectedIndex = 1 AndAlso Not (MyMember.ElementType = Enum_ElementTypes.Steel AndAlso MyMember.BendingAxis = Enum_BendingAxis.zz)
                lFoo = "N = " & GetStringInUnit(MyMember.LoadCases(cmb_LoadCases.SelectedIndex).AxialForce, Enum_TypeOfVariable.Force, True)
                ' Each segment starts at the margin plus the measured width of all earlier text in
                ' strTemp, so the coloured pieces sit end to end; e.g. if "N = 5 kN" measured 60,
                ' the next piece starts at lWidth + 60.
                e.Graphics.DrawString(lFoo, MyFontNormal, LoadCasesBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.5 * lHeight)
                strTemp += lFoo

                If AboveStatusbar_V.BorderStyle = Border3DStyle.SunkenOuter Then

                    ' N is always written first, so lFoo is not empty here and the separator
                    ' always precedes "V".
                    If lFoo <> String.Empty Then lFoo = " ;  "

                    lFoo += "V"
                    e.Graphics.DrawString(lFoo, MyFontNormal, VBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.5 * lHeight)
                    strTemp += lFoo

                    lFoo = "max"
                    ' "max" is drawn lower than the rest to look like a subscript of V.
                    e.Graphics.DrawString(lFoo, MyFontNormal, VBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.8 * lHeight)
                    strTemp += lFoo

                    ' The larger of the two extremes by absolute value is shown with its position,
                    ' and a tie goes to the minimum; e.g. Vmax = 12 and Vmin = -15 show -15 at
                    ' xVmin.
                    If Math.Abs(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmax)) > Math.Abs(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmin)) Then
                        lFoo = " = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmax), Enum_TypeOfVariable.Force, True) _
                                   & " (x = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xVmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xVmax), Enum_TypeOfVariable.Length, True) & ")"
                    Else
                        lFoo = " = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Vmin), Enum_TypeOfVariable.Force, True) _
                                   & " (x = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xVmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xVmin), Enum_TypeOfVariable.Length, True) & ")"
                    End If
                    e.Graphics.DrawString(lFoo, MyFontNormal, VBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.5 * lHeight)
                    strTemp += lFoo
                End If
                If AboveStatusbar_M.BorderStyle = Border3DStyle.SunkenOuter Then

                    If lFoo <> String.Empty Then lFoo = " ;  "

                    lFoo += "M"
                    e.Graphics.DrawString(lFoo, MyFontNormal, MBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.5 * lHeight)
                    strTemp += lFoo

                    lFoo = "max"
                    e.Graphics.DrawString(lFoo, MyFontNormal, MBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.8 * lHeight)
                    strTemp += lFoo

                    ' Moments use the same rule as shear, with Mmax or Mmin chosen by absolute
                    ' value and formatted in moment units.
                    If Math.Abs(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmax)) > Math.Abs(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmin)) Then
                        lFoo = " = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmax), Enum_TypeOfVariable.Moment, True) _
                                   & " (x = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xMmax_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xMmax), Enum_TypeOfVariable.Length, True) & ")"
                    Else
                        lFoo = " = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).Mmin), Enum_TypeOfVariable.Moment, True) _
                                   & " (x = " & GetStringInUnit(If(lZZ, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xMmin_zz, MyMember.LoadCases(cmb_LoadCases.SelectedIndex).xMmin), Enum_TypeOfVariable.Length, True) & ")"
                    End If
                    e.Graphics.DrawString(lFoo, MyFontNormal, MBrush, lWidth + e.Graphics.MeasureString(strTemp, MyFontNormal).Width, 0.5 * lHeight)
                    strTemp += lFoo

                End If
                MyMember = Nothing
                LoadCasesBrush.Dispose()
                VBrush.Dispose()
                MBrush.Dispose()

            End If
        End If
    End Sub

End Class
