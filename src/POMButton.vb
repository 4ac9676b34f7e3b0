''' <summary>
''' Bouton dessiné (owner-drawn) du menu de Frm_Options : légende, état coché, coins arrondis,
''' fond en dégradé, couleurs au survol et coché, contour.
''' Un clic inverse Checked puis lève Click.
''' </summary>
Public Class POMButton
    Inherits System.Windows.Forms.Control

    Private mCaption As String = String.Empty
    Private mCaptionAlignement As HorizontalAlignment = HorizontalAlignment.Center
    ''' <summary>
    ''' Read by OnPaint for the checked fill and outline. OnClick flips it before Click is raised,
    ''' so a Click handler reads the new state. Setting Checked from code does not raise Click.
    ''' </summary>
    Private mChecked As Boolean
    ''' <summary>
    ''' The mouse handlers and OnPaint read this flag, not the inherited Enabled property. When it
    ''' is False, hover is not recorded, clicks do not toggle and the caption turns grey.
    ''' </summary>
    Private mEnable As Boolean = True
    Private mContourFond As Boolean = True
    ''' <summary>
    ''' Fraction of the height. Contour doubles it to get the corner diameter, so the default of 0
    ''' gives square corners.
    ''' </summary>
    Private mRatioArrondi As Single
    Private mBorderStyle As BorderStyle = BorderStyle.None
    ''' <summary>
    ''' True only while the pointer is over a button that was enabled when the pointer entered. It
    ''' drives both the hover fill and the hover outline, and the hover outline wins over the
    ''' checked outline.
    ''' </summary>
    Private mMouseOn As Boolean

    Private mCouleurFond As Color = Color.White
    Private mCouleurForGradient As Color = Color.WhiteSmoke
    Private mCouleurChecked As Color = Color.Orange
    Private mCouleurMouseOnBtn As Color = Color.Yellow
    Private mCouleurContour As Color = Color.Black
    Private mCouleurContourChecked As Color = Color.Black
    Private mCouleurContourMouseOn As Color = Color.Black

    Public Sub New()
        ' UserPaint and AllPaintingInWmPaint put all drawing in OnPaint, and OptimizedDoubleBuffer
        ' stops flicker between the layered fills. ResizeRedraw repaints the whole control on
        ' every resize, which is needed because the rounded path depends on the size.
        ' SupportsTransparentBackColor must be set before the next line, because WinForms refuses
        ' a transparent BackColor without it.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

#Region "Propriétés"
    Public Property Caption() As String
        Get
            Return mCaption
        End Get
        Set(ByVal value As String)
            mCaption = value
            ' Every setter stores the value and calls Invalidate without comparing it with the old
            ' value, so the change shows at the next paint.
            Invalidate()
        End Set
    End Property

    Public Property CaptionAlignement() As HorizontalAlignment
        Get
            Return mCaptionAlignement
        End Get
        Set(ByVal value As HorizontalAlignment)
            mCaptionAlignement = value
            Invalidate()
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal value As Boolean)
            mChecked = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Bouton actif : inactif, il ne réagit ni au survol ni au clic.</summary>
    Public Property Enable() As Boolean
        Get
            Return mEnable
        End Get
        Set(ByVal value As Boolean)
            mEnable = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Dessine le contour (CouleurContour) au repos.</summary>
    Public Property lContourFond() As Boolean
        Get
            Return mContourFond
        End Get
        Set(ByVal value As Boolean)
            mContourFond = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Rayon des coins en fraction de la hauteur (0 = coins droits, 0.5 = bouts ronds).</summary>
    Public Property RatioArrondi() As Single
        Get
            Return mRatioArrondi
        End Get
        Set(ByVal value As Single)
            ' No range check here: Contour clamps the diameter to the rectangle, and zero or
            ' negative ratios give square corners.
            mRatioArrondi = value
            Invalidate()
        End Set
    End Property

    Public Property BorderStyle() As BorderStyle
        Get
            Return mBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            mBorderStyle = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurFond() As Color
        Get
            Return mCouleurFond
        End Get
        Set(ByVal value As Color)
            mCouleurFond = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurForGradient() As Color
        Get
            Return mCouleurForGradient
        End Get
        Set(ByVal value As Color)
            mCouleurForGradient = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurChecked() As Color
        Get
            Return mCouleurChecked
        End Get
        Set(ByVal value As Color)
            mCouleurChecked = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurMouseOnBtn() As Color
        Get
            Return mCouleurMouseOnBtn
        End Get
        Set(ByVal value As Color)
            mCouleurMouseOnBtn = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurContour() As Color
        Get
            Return mCouleurContour
        End Get
        Set(ByVal value As Color)
            mCouleurContour = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurContourChecked() As Color
        Get
            Return mCouleurContourChecked
        End Get
        Set(ByVal value As Color)
            mCouleurContourChecked = value
            Invalidate()
        End Set
    End Property

    Public Property CouleurContourMouseOn() As Color
        Get
            Return mCouleurContourMouseOn
        End Get
        Set(ByVal value As Color)
            mCouleurContourMouseOn = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "Souris"
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        ' Takes the enable state at the moment of entry, so a disabled button never shows the
        ' hover colours.
        mMouseOn = mEnable
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        mMouseOn = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' A disabled button returns before MyBase.OnClick, so Click is not raised at all and
        ' Checked stays unchanged.
        If Not mEnable Then Exit Sub
        ' Bascule l'etat coche avant que Click ne soit leve
        mChecked = Not mChecked
        Invalidate()
        MyBase.OnClick(e)
    End Sub
#End Region

#Region "Dessin"
    Private Function Contour(ByVal Rect As Rectangle) As Drawing2D.GraphicsPath
        Dim Chemin As New Drawing2D.GraphicsPath
        ' Arc diameter is twice the ratio times the height, rounded by CInt. Example: a height of
        ' 27 and a ratio of 0.25 give CInt(13.5), which is 14 because CInt rounds halves to even.
        Dim Diametre As Integer = CInt(2 * mRatioArrondi * Rect.Height)

        If Diametre <= 0 Then
            Chemin.AddRectangle(Rect)
        Else
            ' Clamping stops the four corner arcs from overlapping. A ratio of 0.5 or more on a
            ' wide button gives semicircular ends, and on a narrow, tall button the width sets the
            ' limit.
            If Diametre > Rect.Height Then Diametre = Rect.Height
            If Diametre > Rect.Width Then Diametre = Rect.Width
            ' Arcs run clockwise from the top-left corner (start angle 180) through top-right,
            ' bottom-right and bottom-left. GraphicsPath joins consecutive arcs with straight
            ' edges, and CloseFigure adds the left edge.
            Chemin.AddArc(Rect.X, Rect.Y, Diametre, Diametre, 180, 90)
            Chemin.AddArc(Rect.Right - Diametre, Rect.Y, Diametre, Diametre, 270, 90)
            Chemin.AddArc(Rect.Right - Diametre, Rect.Bottom - Diametre, Diametre, Diametre, 0, 90)
            Chemin.AddArc(Rect.X, Rect.Bottom - Diametre, Diametre, Diametre, 90, 90)
            Chemin.CloseFigure()
        End If
        Return Chemin
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Gr As Graphics = e.Graphics
        ' One-pixel inset on every side. Width − 3 keeps the one-pixel pen on the right and bottom
        ' edges inside the client area. Example: a 100×30 control gives the rectangle (1,1,97,27),
        ' whose Right is 98.
        Dim Rect As New Rectangle(1, 1, Width - 3, Height - 3)
        ' Controls smaller than 4 pixels in either direction draw nothing, and this also keeps the
        ' gradient brush from receiving an empty rectangle.
        If Rect.Width <= 0 OrElse Rect.Height <= 0 Then Exit Sub

        Gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Using Chemin As Drawing2D.GraphicsPath = Contour(Rect)
            ' Fond : degrade au repos, puis la couleur cochee et la couleur de survol par-dessus
            Using Degrade As New Drawing2D.LinearGradientBrush(Rect, mCouleurFond, mCouleurForGradient, Drawing2D.LinearGradientMode.Vertical)
                Gr.FillPath(Degrade, Chemin)
            End Using
            If mChecked Then
                Using Pinceau As New SolidBrush(mCouleurChecked)
                    Gr.FillPath(Pinceau, Chemin)
                End Using
            End If
            If mMouseOn Then
                Using Pinceau As New SolidBrush(mCouleurMouseOnBtn)
                    Gr.FillPath(Pinceau, Chemin)
                End Using
            End If

            ' Contour
            Dim CouleurTrait As Color = Color.Empty
            ' Outline priority: hover, then checked, then the resting outline only when
            ' lContourFond is set. Otherwise the colour stays Color.Empty and no outline is drawn.
            If mMouseOn Then
                CouleurTrait = mCouleurContourMouseOn
            ElseIf mChecked Then
                CouleurTrait = mCouleurContourChecked
            ElseIf mContourFond Then
                CouleurTrait = mCouleurContour
            End If
            If Not CouleurTrait.IsEmpty Then
                Using Crayon As New Pen(CouleurTrait)
                    Gr.DrawPath(Crayon, Chemin)
                End Using
            End If
        End Using

        ' Legende
        Dim Format As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
        ' Left and Right map directly, and Center or any other value centres the text.
        Select Case mCaptionAlignement
            Case HorizontalAlignment.Left
                Format = Format Or TextFormatFlags.Left
            Case HorizontalAlignment.Right
                Format = Format Or TextFormatFlags.Right
            Case Else
                Format = Format Or TextFormatFlags.HorizontalCenter
        End Select
        Dim CouleurTexte As Color = ForeColor
        If Not mEnable Then CouleurTexte = SystemColors.GrayText
        ' The caption uses the same inset rectangle as the shape and is drawn after the fills, so
        ' it stays on top of them. It is clipped with an ellipsis on a single line.
        TextRenderer.DrawText(Gr, mCaption, Font, Rect, CouleurTexte, Format)

        ' Bordure du controle
        Select Case mBorderStyle
            ' FixedSingle frames the whole square ClientRectangle in the resting outline colour,
            ' whatever the rounded path looks like. None draws no extra border.
            Case BorderStyle.FixedSingle
                ControlPaint.DrawBorder(Gr, ClientRectangle, mCouleurContour, ButtonBorderStyle.Solid)
            Case BorderStyle.Fixed3D
                ControlPaint.DrawBorder3D(Gr, ClientRectangle, Border3DStyle.Sunken)
        End Select

        ' The base call comes last, so Paint subscribers draw over the button.
        MyBase.OnPaint(e)
    End Sub
#End Region

End Class
