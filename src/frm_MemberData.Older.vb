''' <summary>
''' Edits one structural member, the entry tabMembers(indMemberEnCours): its length, the left and
''' right widths D1 and D2, and for steel elements also the support type, bending axis and
''' orientation. On load, GestionLangue fills the captions and error texts from the language file,
''' and then InitialiseWindow copies the member into the controls. Each length box is checked as it
''' changes, and valid values are stored in L, D1 and D2 in base units. OK writes any changes back
''' through UpdateData and resets the member's derived data. The paint handlers draw the
''' cross-section, the axis labels and the D1/D2 dimension line.
''' </summary>
Public Class frm_MemberData

#Region "Variables de classes"
    ''' <summary>
    ''' Validated length in base units. txt_Changed writes it, and ShowTextBox and UpdateData read
    ''' it. It only holds a value once txt_Length has passed validation at least once.
    ''' </summary>
    Private L As Double
    Private D1 As Double
    Private D2 As Double

    ''' <summary>
    ''' Error message texts keyed by code and filled by GestionLangue. txt_Changed looks them up, so
    ''' GestionLangue has to run before any box is validated.
    ''' </summary>
    Private BlocError As New Dictionary(Of String, String)

    ''' <summary>
    ''' Display mapping from the most recent DrawI call. Every picture box overwrites it when
    ''' painting, so it only holds the mapping of the last one painted.
    ''' </summary>
    Private MyParAff As strucAffichage
    ''' <summary>
    ''' Each member's value is used as an index into Mots, so the order must match the order in
    ''' which GestionLangue fills Mots.
    ''' </summary>
    Private Enum Enum_Mots
        Steel
        PartiallyEncased
        FullyEncased
    End Enum
    Private Mots() As String
#End Region

#Region "Initilisations"
    ''' <summary>
    ''' The order matters here. InitialiseWindow reads Mots and sets the box texts, and that fires
    ''' txt_Changed, which needs BlocError. Both are filled by GestionLangue.
    ''' </summary>
    Private Sub frm_MemberData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GestionLangue()
        InitialiseWindow()
    End Sub
    ''' <summary>
    ''' Mots first gets English defaults at indices 0 to 2, and those are replaced by language-file
    ''' entries where available. If any key is missing, Item throws at that line. The captions after
    ''' it then keep their designer text, and a language error message is shown.
    ''' </summary>
    Private Sub GestionLangue()
        Dim d_Resultats As New Dictionary(Of String, String)
        Dim FichierAllLines As cls_LinesOfFile
        Dim FileAllLinesERR As cls_LinesOfFile
        Dim i As Integer = -1

        i += 1 : ReDim Mots(i) : Mots(i) = "Steel element"
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Partially encased composite steel-concrete column"
        i += 1 : ReDim Preserve Mots(i) : Mots(i) = "Fully encased composite steel-concrete column"

        FichierAllLines = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMMEMBERDATA")
        FichierAllLines.CreationBloc(d_Resultats)

        FileAllLinesERR = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        FileAllLinesERR.CreationBloc(BlocError)
        Try
            Me.Text = d_Resultats.Item("TITLE")
            Me.grp_Geometry.Text = d_Resultats.Item("GRPGEOMETRY")
            Me.lbl_LengthUnit.Text = tabLengthUnits(indLengthUnit)
            Me.grp_Support.Text = d_Resultats.Item("GRPSUPPORT")
            Me.rbtn_SimplySupported.Text = d_Resultats.Item("SIMPLYSUPPORTED")
            Me.rbtn_Cantilever.Text = d_Resultats.Item("CANTILEVER")
            Me.grp_BendingAxes.Text = d_Resultats.Item("GRPBENDINGAXES")
            Me.grp_SurfaceLoads.Text = d_Resultats.Item("GRPSURFACELOADS")
            Me.lbl_LeftWidth.Text = d_Resultats.Item("LEFTWIDTH")
            Me.lbl_LeftWidthUnit.Text = tabLengthUnits(indLengthUnit)
            Me.lbl_RightWidth.Text = d_Resultats.Item("RIGHTWIDTH")
            Me.lbl_RightWidthUnit.Text = tabLengthUnits(indLengthUnit)
            Me.grp_Orientation.Text = d_Resultats.Item("GRPORIENTATION")
            Me.rbtn_Horizontal.Text = d_Resultats.Item("HORIZONTAL")
            Me.rbtn_Vertical.Text = d_Resultats.Item("VERTICAL")
            Me.btn_OK.Text = d_Resultats.Item("BTNOK")
            Me.btn_Cancel.Text = d_Resultats.Item("BTNCANCEL")
            Me.grp_ElementType.Text = d_Resultats.Item("GRPELEMENTTYPE")
            Mots(Enum_Mots.Steel) = d_Resultats.Item("STEEL")
            Mots(Enum_Mots.PartiallyEncased) = d_Resultats.Item("PARTIALLY")
            Mots(Enum_Mots.FullyEncased) = d_Resultats.Item("FULLY")
            Me.lbl_Note.Text = d_Resultats.Item("DISTANCE")
        Catch ex As Exception
            FileAllLinesERR.CreationBloc(BlocError)
            MsgBox(BlocError("LANGUAGE"), MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub
    ''' <summary>
    ''' Setting txt_Length, txt_LeftWidth and txt_RightWidth here raises txt_Changed whenever the
    ''' text differs from before. That is how L, D1, D2 and the "OK" tags get their starting values
    ''' from the member.
    ''' </summary>
    Private Sub InitialiseWindow()
        hlp_MemberData.HelpNamespace = FileMEMBER.Help

        With tabMembers(indMemberEnCours)
            ' Element types not listed here leave txt_ElementType as it is.
            Select Case .ElementType
                Case Enum_ElementTypes.Steel
                    txt_ElementType.Text = Mots(Enum_Mots.Steel)
                Case Enum_ElementTypes.PartiallyEncased
                    txt_ElementType.Text = Mots(Enum_Mots.PartiallyEncased)
                Case Enum_ElementTypes.FullyEncased
                    txt_ElementType.Text = Mots(Enum_Mots.FullyEncased)
            End Select

            txt_Length.Text = GetStringInUnit(.Length, Enum_TypeOfVariable.Length, False)
            txt_LeftWidth.Text = GetStringInUnit(.LeftWidth, Enum_TypeOfVariable.Length, False)
            txt_RightWidth.Text = GetStringInUnit(.RightWidth, Enum_TypeOfVariable.Length, False)

            If .TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                rbtn_SimplySupported.Checked = True
            Else
                rbtn_Cantilever.Checked = True
            End If

            ' Only steel elements may change the support, bending axis or orientation. Composite
            ' columns show their stored choice, but the radio buttons are locked.
            rbtn_SimplySupported.Enabled = (.ElementType = Enum_ElementTypes.Steel)
            rbtn_Cantilever.Enabled = (.ElementType = Enum_ElementTypes.Steel)

            If .BendingAxis = Enum_BendingAxis.yy Then
                rbtn_yy.Checked = True
            Else
                rbtn_zz.Checked = True
            End If

            rbtn_yy.Enabled = (.ElementType = Enum_ElementTypes.Steel)
            rbtn_zz.Enabled = (.ElementType = Enum_ElementTypes.Steel)

            If .Orientation = Enum_Orientation.Vertical Then
                rbtn_Vertical.Checked = True
            Else
                rbtn_Horizontal.Checked = True
            End If

            rbtn_Vertical.Enabled = (.ElementType = Enum_ElementTypes.Steel)
            rbtn_Horizontal.Enabled = (.ElementType = Enum_ElementTypes.Steel)

        End With
    End Sub
#End Region

#Region "Gestion des Evènements du Form"
    ''' <summary>
    ''' Runs for all three length boxes. A failed check colours the box, shows the error, clears its
    ''' Tag and disables OK. A passed check stores the value divided by the unit factor. For
    ''' example, an entry of 6000 with a factor of 1000 gives 6.
    ''' </summary>
    Private Sub txt_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txt_Length.TextChanged, _
                txt_LeftWidth.TextChanged, txt_RightWidth.TextChanged

        Dim ErrorFlag As Boolean = False, ValTmp As Double

        ' A non-zero return means the entry was rejected, and ValTmp is only used in the else
        ' branch. The arguments 0.1 and 0 are passed the same way to GestionErreurTextBox.
        If ValideSaisieTextBox(sender.Text, True, False, 0.1, False, False, 0, False, ValTmp) <> 0 Then
            sender.ForeColor = ColorError
            Select Case sender.name
                Case txt_Length.Name
                    GestionErreurTextBox(txt_Length, Err_MemberData, 0.1, True, False, 0, False, False, kLengthUnits(indLengthUnit), _
                                         ErrorFlag, "L", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    txt_Length.Tag = String.Empty
                Case txt_LeftWidth.Name
                    GestionErreurTextBox(txt_LeftWidth, Err_MemberData, 0.1, True, False, 0, False, False, kLengthUnits(indLengthUnit), _
                                         ErrorFlag, "D1", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    txt_LeftWidth.Tag = String.Empty
                Case txt_RightWidth.Name
                    GestionErreurTextBox(txt_RightWidth, Err_MemberData, 0.1, True, False, 0, False, False, kLengthUnits(indLengthUnit), _
                                         ErrorFlag, "D2", BlocError("ERRVALEUR"), BlocError("ERRVALNUM"), BlocError("ERRVALHLIM"), String.Empty)
                    txt_RightWidth.Tag = String.Empty
            End Select
            btn_OK.Enabled = False
        Else

            sender.ForeColor = ColorOK
            Select Case sender.name
                Case txt_Length.Name
                    L = ValTmp / kLengthUnits(indLengthUnit)
                    Err_MemberData.SetError(txt_Length, String.Empty)
                    txt_Length.Tag = "OK"
                Case txt_LeftWidth.Name
                    D1 = ValTmp / kLengthUnits(indLengthUnit)
                    Err_MemberData.SetError(txt_LeftWidth, String.Empty)
                    txt_LeftWidth.Tag = "OK"
                Case txt_RightWidth.Name
                    D2 = ValTmp / kLengthUnits(indLengthUnit)
                    Err_MemberData.SetError(txt_RightWidth, String.Empty)
                    txt_RightWidth.Tag = "OK"
            End Select
            ' OK is re-enabled only when all three boxes carry the "OK" tag. A single invalid box
            ' keeps it disabled, even after another box turns valid.
            If txt_Length.Tag = "OK" AndAlso _
               txt_LeftWidth.Tag = "OK" AndAlso _
               txt_RightWidth.Tag = "OK" Then
                btn_OK.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter reformats the box the same way leaving it does.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_Length.KeyPress, _
                txt_LeftWidth.KeyPress, txt_RightWidth.KeyPress
        Select Case e.KeyChar
            Case Microsoft.VisualBasic.ChrW(Keys.Enter)
                ShowTextBox(sender)
        End Select
    End Sub
    ''' <summary>
    ''' Rewrites a valid box from its stored base-unit value, in the current unit format. Assigning
    ''' Text fires txt_Changed again, so the formatted string is validated once more. A box whose
    ''' Tag is not "OK" keeps the text the user typed.
    ''' </summary>
    Private Sub ShowTextBox(ByVal sender As Object)
        If sender.Tag = "OK" Then
            Select Case sender.name
                Case txt_Length.Name
                    txt_Length.Text = GetStringInUnit(L, Enum_TypeOfVariable.Length, False)
                Case txt_LeftWidth.Name
                    txt_LeftWidth.Text = GetStringInUnit(D1, Enum_TypeOfVariable.Length, False)
                Case txt_RightWidth.Name
                    txt_RightWidth.Text = GetStringInUnit(D2, Enum_TypeOfVariable.Length, False)
            End Select
        End If
    End Sub
    Private Sub txt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txt_Length.Leave, _
                txt_LeftWidth.Leave, txt_RightWidth.Leave
        ShowTextBox(sender)
    End Sub
#End Region

#Region "OK"
    ''' <summary>
    ''' Cont records whether anything differs from the member. Only then is derived data reset.
    ''' Comparisons are exact Double equality, so any difference after unit conversion counts as a
    ''' change.
    ''' </summary>
    Private Sub UpdateData()
        Dim Cont As Boolean = False
        With tabMembers(indMemberEnCours)
            If .Length <> L Then
                Cont = True
                ' ModifyLength gets the old length as well as the new one, so it has to be called
                ' before .Length is overwritten.
                .ModifyLength(.Length, L)
                .Length = L
            End If
            If .LeftWidth <> D1 OrElse .RightWidth <> D2 Then
                Cont = True
                .LeftWidth = D1
                .RightWidth = D2
            End If
            If rbtn_SimplySupported.Checked Then
                If .TypeOfSupport <> Enum_TypeOfSupport.SimplySupported Then
                    Cont = True
                    .TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                End If
            Else
                If .TypeOfSupport <> Enum_TypeOfSupport.Cantilever Then
                    Cont = True
                    .TypeOfSupport = Enum_TypeOfSupport.Cantilever
                End If
            End If
            If rbtn_yy.Checked Then
                If .BendingAxis <> Enum_BendingAxis.yy Then
                    Cont = True
                    .BendingAxis = Enum_BendingAxis.yy
                End If
            Else
                If .BendingAxis <> Enum_BendingAxis.zz Then
                    Cont = True
                    .BendingAxis = Enum_BendingAxis.zz
                End If
            End If
            If rbtn_Vertical.Checked Then
                If .Orientation <> Enum_Orientation.Vertical Then
                    Cont = True
                    .Orientation = Enum_Orientation.Vertical
                End If
            Else
                If .Orientation <> Enum_Orientation.Horizontal Then
                    Cont = True
                    .Orientation = Enum_Orientation.Horizontal
                    ' Switching to horizontal also resets the fire element position, but switching
                    ' to vertical leaves it as it is.
                    .Fire.ElementPosition = Enum_ElementPosition.Other
                End If
            End If

            If Cont Then
                ' Replaces the section with a default built from fixed fractions of the length.
                ' For example, L = 6 gives 0.3, 0.16, 0.0375, 0.0075 and about 0.018. Any chosen
                ' profile is discarded, along with the profile index, each selected profile's
                ' verification state and the composite result.
                .Section = New cls_Section("IPE", "IPE 000", L / 20, L / 37.5, L / 160, L / 800, L / 333, 0, 0)
                .IsModified()

                .indNDCProfile = -1

                Dim i As Integer
                For i = 0 To .SelectedProfiles.Count - 1
                    .SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
                Next

                .CompositeSection.lCalculated = False
            End If
        End With

    End Sub
    ''' <summary>
    ''' UpdateData only runs from here, so closing the form any other way leaves the member
    ''' unchanged.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        UpdateData()
        Me.Close()
    End Sub
#End Region

#Region "Routines de dessin"
    ''' <summary>
    ''' Invalidate(True) also repaints the child controls, so the axis labels, the three sections
    ''' and the dimension line are redrawn in the new orientation.
    ''' </summary>
    Private Sub rbtn_zz_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_zz.CheckedChanged
        panel_BendingAxes.Invalidate(True)
        panel_3I.Invalidate(True)
    End Sub
    ''' <summary>
    ''' Fits the current section into the picture box with a vertical margin D of 1.5 flange
    ''' thicknesses above and below. For example, Bf 0.2, Ht 0.4 and Tf 0.02 give D = 0.03 and a 0.2
    ''' by 0.46 window from (-0.1,-0.23) to (0.1,0.23). The concrete fill is drawn first so the
    ''' steel outline sits on top of it.
    ''' </summary>
    Private Sub DrawI(ByVal pic As PictureBox, ByVal MyGr As Graphics, ByVal MyBrush As Brush)
        Dim Ht As Single = pic.Height
        Dim Bw As Single = pic.Width
        Dim D As Single = 1.5 * tabMembers(indMemberEnCours).Section.Tf

        Dim X4 As Single = tabMembers(indMemberEnCours).Section.Bf / 2
        Dim X1 As Single = -X4
        Dim Y1 As Single = -tabMembers(indMemberEnCours).Section.Ht / 2 - D
        Dim Y2 As Single = tabMembers(indMemberEnCours).Section.Ht / 2 + D

        MyParAff = GetParametresAffichage(X1, Y1, X4 - X1, Y2 - Y1, Bw, Ht)

        With tabMembers(indMemberEnCours)
            Select Case .ElementType
                Case Enum_ElementTypes.PartiallyEncased
                    AddRectanglePlein(MyGr, Color.LightGray, -.Section.Bf / 2, -.Section.Ht / 2, .Section.Bf / 2, .Section.Ht / 2, MyParAff, True)
                Case Enum_ElementTypes.FullyEncased
                    ' The fully encased fill extends one flange thickness beyond the steel on
                    ' every side. The partially encased fill stays inside the flange width and
                    ' height.
                    AddRectanglePlein(MyGr, Color.LightGray, -.Section.Bf / 2 - .Section.Tf, -.Section.Ht / 2 - .Section.Tf, _
                                                              .Section.Bf / 2 + .Section.Tf, .Section.Ht / 2 + .Section.Tf, MyParAff, True)
            End Select
            .Section.DrawSectionNue(MyGr, MyBrush, MyParAff, True)

        End With

        ' The dashed axes are drawn in pixel coordinates through the picture box centre. Any
        ' rotation set by the caller applies to them as well.
        Dim Myfps As New Pen(Color.Black)
        Myfps.DashStyle = Drawing2D.DashStyle.Dash
        MyGr.DrawLine(Myfps, 0, Ht / 2, Bw, Ht / 2)
        MyGr.DrawLine(Myfps, Bw / 2, 0, Bw / 2, Ht)
        Myfps.Dispose()

    End Sub
    ''' <summary>
    ''' For the zz axis, the drawing is rotated 90 degrees about the origin and then shifted 70
    ''' pixels right, so the rotated section lands back in the visible area. The same transform is
    ''' repeated in each section paint handler.
    ''' </summary>
    Private Sub pic_BendingAxes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_BendingAxes.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing.Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_BendingAxes, e.Graphics, Brushes.Gray)

    End Sub
    Private Sub panel_BendingAxes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel_BendingAxes.Paint

        Dim Ht As Single = panel_BendingAxes.Height
        Dim Bw As Single = panel_BendingAxes.Width

        Dim MyBrush As New SolidBrush(Color.Black)
        Dim s1 As String = "y", s2 As String = "z"

        ' Choosing zz swaps the labels, so z sits on the left and right at mid-height and y at the
        ' top and bottom.
        If rbtn_zz.Checked Then s1 = "z" : s2 = "y"

        e.Graphics.DrawString(s1, MyFontNormal, MyBrush, 12, Ht / 2)
        e.Graphics.DrawString(s1, MyFontNormal, MyBrush, Bw - 22, Ht / 2)
        e.Graphics.DrawString(s2, MyFontNormal, MyBrush, Bw / 2 + 2, 1)
        e.Graphics.DrawString(s2, MyFontNormal, MyBrush, Bw / 2 + 2, Ht - 16)

        MyBrush.Dispose()

    End Sub
    Private Sub pic_Left_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Left.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing.Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Left, e.Graphics, Brushes.Gray)

    End Sub
    Private Sub pic_Right_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Right.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing.Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Right, e.Graphics, Brushes.Gray)
    End Sub
    Private Sub pic_Center_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Center.Paint
        If rbtn_zz.Checked Then
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform(70, 0, Drawing.Drawing2D.MatrixOrder.Append)
        End If
        DrawI(pic_Center, e.Graphics, Brushes.Red)
    End Sub
    Private Sub panel_3I_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel_3I.Paint
        Dim MyBrush As New SolidBrush(Color.Blue)
        e.Graphics.DrawLine(Pens.Black, CSng(pic_Left.Left + pic_Left.Width / 2), pic_Left.Top + pic_Left.Height + 15, CSng(pic_Right.Left + pic_Right.Width / 2), pic_Right.Top + pic_Left.Height + 15)
        e.Graphics.DrawLine(Pens.Black, CSng(pic_Left.Left + pic_Left.Width / 2), pic_Left.Top + pic_Left.Height + 10, CSng(pic_Left.Left + pic_Left.Width / 2), pic_Left.Top + pic_Left.Height + 20)
        e.Graphics.DrawLine(Pens.Black, CSng(pic_Center.Left + pic_Center.Width / 2), pic_Left.Top + pic_Center.Height + 10, CSng(pic_Center.Left + pic_Center.Width / 2), pic_Center.Top + pic_Center.Height + 20)
        e.Graphics.DrawLine(Pens.Black, CSng(pic_Right.Left + pic_Right.Width / 2), pic_Left.Top + pic_Right.Height + 10, CSng(pic_Right.Left + pic_Right.Width / 2), pic_Right.Top + pic_Right.Height + 20)

        e.Graphics.DrawString("D1", MyFontNormal, MyBrush, pic_Center.Left - 10, pic_Center.Top + pic_Center.Height)
        e.Graphics.DrawString("D2", MyFontNormal, MyBrush, pic_Center.Left + pic_Center.Width - 10, pic_Center.Top + pic_Center.Height)

        MyBrush.Dispose()
    End Sub
#End Region
End Class
