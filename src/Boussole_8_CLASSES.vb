' Rescales a member's stored positions when its length changes, and stores, compares and plots the
' curves of a thermal protection material. cls_Member.ModifyLength stretches every abscissa held
' by the member's lateral restraints and load cases, then marks its selected sections as not
' verified. cls_ProtectionMaterial keeps three curves as two-row arrays: row 0 is plotted on the T
' axis and row 1 holds the property value. Each FindMaxMin method must run before the matching
' Draw method, because drawing scales both axes from the maxima those methods store. IsTheSame
' compares two materials field by field within a small tolerance.
Option Explicit On


Imports A3C
Partial Public Class cls_Member

    Public LateralRestraints As cls_LateralRestraints

    Public LoadCases As List(Of cls_LoadCase)    'Charges de calculs appliquées à la barre
    Public SelectedProfiles As List(Of cls_Section) 'Liste de profilés simililaires choisis pour la barre
    Public indNDCProfile As Integer 'Profilé dimensionnant

    Public Sub ModifyLength(OldLength As Double, NewLength As Double)

        Dim i As Integer
        Dim j As Integer
        Dim StretchingFactor As Double
        ' Positions are scaled in proportion so each one keeps its relative place along the
        ' member. For example, going from 5 to 6 gives 1.2, and a restraint at x = 2.5 moves to
        ' 3.0. An OldLength of zero gives an infinite or NaN factor, and that factor then passes
        ' the test below.
        StretchingFactor = NewLength / OldLength

        ' A factor of exactly 1 skips the whole block, including the verification reset, so an
        ' unchanged length keeps earlier results.
        If StretchingFactor <> 1 Then

            For i = 0 To Me.LateralRestraints.xSections.Count - 1
                Me.LateralRestraints.xSections(i).x = StretchingFactor * Me.LateralRestraints.xSections(i).x
            Next i

            For j = 0 To Me.LoadCases.Count - 1
                With Me.LoadCases(j)
                    For i = 0 To .ConcentratedLoads.Count - 1
                        .ConcentratedLoads(i).x = StretchingFactor * .ConcentratedLoads(i).x
                    Next i
                    For i = 0 To .ConcentratedLoads_zz.Count - 1
                        .ConcentratedLoads_zz(i).x = StretchingFactor * .ConcentratedLoads_zz(i).x
                    Next i
                    ' Both ends of a distributed load are scaled, so the loaded span grows with
                    ' the member as well as moving.
                    For i = 0 To .DistributedLoads.Count - 1
                        .DistributedLoads(i).x1 = StretchingFactor * .DistributedLoads(i).x1
                        .DistributedLoads(i).x2 = StretchingFactor * .DistributedLoads(i).x2
                    Next i
                    For i = 0 To .DistributedLoads_zz.Count - 1
                        .DistributedLoads_zz(i).x1 = StretchingFactor * .DistributedLoads_zz(i).x1
                        .DistributedLoads_zz(i).x2 = StretchingFactor * .DistributedLoads_zz(i).x2
                    Next i
                End With
            Next j

            ' The old checks were made for the old geometry, so every selected profile goes back
            ' to unverified.
            For i = 0 To Me.SelectedProfiles.Count - 1
                Me.SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
            Next i
            ' Minus one leaves no profile marked as the governing one until the profiles are
            ' checked again.
            Me.indNDCProfile = -1
        End If

    End Sub


End Class

Public Class cls_ProtectionMaterial

    Public Name As String = String.Empty         'Nom de la protection thermique
    Public ThicknessMin As Double  'Epaisseur minimal du revêtement

    'Courbe dimensionnant : Chaleur spécifique ; Courbe dimensionnant : 1/λp avec λp : conductivité du revêtement ; Courbe dimensionnant : ρ : masse volumique du revêtement
    Public nbPointsCP As Integer
    ''' <summary>
    ''' The first index is the row: 0 for the abscissa, 1 for the value. The second index is the
    ''' point, from 0 to nbPointsCP - 1. Lambda and Rho use the same layout with their own counts.
    ''' </summary>
    Public CP As Double(,)
    Public nbPointsLambda As Integer
    Public Lambda As Double(,)
    Public nbPointsRho As Integer
    Public Rho As Double(,)

    'Valeurs maximales pour dessin
    Public maxT_CP As Double
    ''' <summary>
    ''' These are written only by the FindMaxMin methods and read only by the Draw methods. The copy
    ''' constructor leaves them at zero.
    ''' </summary>
    Public maxCP As Double
    Public maxT_Lambda As Double
    Public maxLambda As Double
    Public maxT_Rho As Double
    Public maxRho As Double

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Clone on a Double array copies its values, so editing the copy's curves leaves the source
    ''' untouched. The source arrays must already exist, or .Clone fails on Nothing. The max fields
    ''' are not copied, so FindMaxMin must be called on the copy before drawing it.
    ''' </summary>
    Public Sub New(MyProtectionMaterial As cls_ProtectionMaterial)
        With MyProtectionMaterial
            Me.Name = .Name
            Me.ThicknessMin = .ThicknessMin
            Me.nbPointsCP = .nbPointsCP
            Me.CP = .CP.Clone 'Attention : "CP" devient un tableau indépendant de MyProtectionMaterial.CP
            Me.nbPointsLambda = .nbPointsLambda
            Me.Lambda = .Lambda.Clone
            Me.nbPointsRho = .nbPointsRho
            Me.Rho = .Rho.Clone
        End With
    End Sub

    Public Sub Initialise()
        'valeurs par défaut
        Me.ThicknessMin = 100 / kLengthUnits(2)
        Me.nbPointsCP = 2
        ' ReDim gives two rows and two points. Only row 0 is filled below, so every default curve
        ' value in row 1 is zero.
        ReDim Me.CP(1, Me.nbPointsCP - 1)
        Me.CP(0, 0) = 20
        Me.CP(0, 1) = 1200
        Me.nbPointsLambda = 2
        ReDim Me.Lambda(1, Me.nbPointsLambda - 1)
        Me.Lambda(0, 0) = 20
        Me.Lambda(0, 1) = 1200
        Me.nbPointsRho = 2
        ReDim Me.Rho(1, Me.nbPointsRho - 1)
        Me.Rho(0, 0) = 20
        Me.Rho(0, 1) = 1200
    End Sub

    Public Sub DrawCP(ByRef MyGr As System.Drawing.Graphics, MyParAff As strucAffichage, indSelected As Integer)
        Dim Bm As Single 'Graduation
        Dim d As Double
        Dim coeff1 As Double
        Dim coeff2 As Double
        Dim i As Integer
        Dim MyPen As Drawing.Pen
        Dim MyPen2 As Drawing.Pen
        'Initialisation
        Bm = CSng(MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed)
        MyPen2 = New System.Drawing.Pen(Drawing.Color.Black)
        MyPen2.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        MyPen = New System.Drawing.Pen(Drawing.Color.Blue)
        MyPen.Width = 2

        'Facteurs ajustés
        d = Math.Max(Me.maxT_CP, Me.maxCP)
        ' A maximum of zero would divide by zero, so that axis keeps a scale of 1. This is the
        ' case for the all-zero values that Initialise sets.
        coeff2 = If(d = 0 OrElse Me.maxCP = 0, 1, d / Me.maxCP)
        coeff1 = If(d = 0 OrElse Me.maxT_CP = 0, 1, d / Me.maxT_CP)

        'Dessin de la courbe et des axes
        AddCerclePlein(MyGr, Brushes.Black, Me.CP(0, 0) * coeff1, Me.CP(1, 0) * coeff2, CSng(Bm / 3), MyParAff, True)
        For i = 1 To Me.nbPointsCP - 1
            AddLigne(MyGr, MyPen, Me.CP(0, i - 1) * coeff1, Me.CP(1, i - 1) * coeff2, Me.CP(0, i) * coeff1, Me.CP(1, i) * coeff2, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.CP(0, i) * coeff1, Me.CP(1, i) * coeff2, CSng(Bm / 3), MyParAff, True)
        Next i
        AddCerclePlein(MyGr, Brushes.Red, Me.CP(0, indSelected) * coeff1, Me.CP(1, indSelected) * coeff2, CSng(Bm / 3), MyParAff, True)

        ' Dashed guides run from the selected point down to the T axis and across to the value
        ' axis. Their labels show the raw, unscaled values.
        AddLigne(MyGr, MyPen2, Me.CP(0, indSelected) * coeff1, 0, Me.CP(0, indSelected) * coeff1, Me.CP(1, indSelected) * coeff2, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Me.CP(0, indSelected)), MyFontCotation, Me.CP(0, indSelected) * coeff1, -Bm / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, MyPen2, 0, Me.CP(1, indSelected) * coeff2, Me.CP(0, indSelected) * coeff1, Me.CP(1, indSelected) * coeff2, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Me.CP(1, indSelected)), MyFontCotation, -Bm / 2, Me.CP(1, indSelected) * coeff2, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        ' The axes go from the origin to d + Bm, so they stay one text height beyond the largest
        ' scaled point on either axis.
        AddFleche(MyGr, Pens.Black, 0, 0, d + Bm, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, d + Bm, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "CP", MyFontCotation, -Bm / 2, d + Bm, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, d + Bm, -Bm / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        'Libération de ressources de GDI+
        MyPen.Dispose()
        MyPen2.Dispose()
    End Sub

    Public Sub DrawLambda(ByRef MyGr As System.Drawing.Graphics, MyParAff As strucAffichage, indSelected As Integer)
        Dim Bm As Single 'Graduation
        Dim d As Double
        Dim coeff1 As Double
        Dim coeff2 As Double
        Dim i As Integer
        Dim MyPen As Drawing.Pen
        Dim MyPen2 As Drawing.Pen
        'Initialisation
        Bm = CSng(MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed)
        MyPen2 = New System.Drawing.Pen(Drawing.Color.Black)
        MyPen2.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        MyPen = New System.Drawing.Pen(Drawing.Color.Blue)
        MyPen.Width = 2

        'Facteurs ajustés
        d = Math.Max(Me.maxT_Lambda, Me.maxLambda * FireConstants.AMPLILAMBDA)
        coeff2 = If(d = 0 OrElse Me.maxLambda * FireConstants.AMPLILAMBDA = 0, 1, d / (Me.maxLambda * FireConstants.AMPLILAMBDA))
        coeff1 = If(d = 0 OrElse Me.maxT_Lambda = 0, 1, d / Me.maxT_Lambda)

        'Dessin de la courbe et des axes
        AddCerclePlein(MyGr, Brushes.Black, Me.Lambda(0, 0) * coeff1, Me.Lambda(1, 0) * FireConstants.AMPLILAMBDA * coeff2, CSng(Bm / 3), MyParAff, True)
        For i = 1 To Me.nbPointsLambda - 1
            AddLigne(MyGr, MyPen, Me.Lambda(0, i - 1) * coeff1, Me.Lambda(1, i - 1) * FireConstants.AMPLILAMBDA * coeff2, Me.Lambda(0, i) * coeff1, Me.Lambda(1, i) * FireConstants.AMPLILAMBDA * coeff2, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.Lambda(0, i) * coeff1, Me.Lambda(1, i) * FireConstants.AMPLILAMBDA * coeff2, CSng(Bm / 3), MyParAff, True)
        Next i
        AddCerclePlein(MyGr, Brushes.Red, Me.Lambda(0, indSelected) * coeff1, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * coeff2, CSng(Bm / 3), MyParAff, True)

        AddLigne(MyGr, MyPen2, Me.Lambda(0, indSelected) * coeff1, 0, Me.Lambda(0, indSelected) * coeff1, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * coeff2, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Me.Lambda(0, indSelected)), MyFontCotation, Me.Lambda(0, indSelected) * coeff1, -Bm / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, MyPen2, 0, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * coeff2, Me.Lambda(0, indSelected) * coeff1, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * coeff2, MyParAff)
        ' The value label shows the multiplied value with two decimals, not the stored Lambda
        ' entry.
        AddTexte(MyGr, Brushes.Black, Format(Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA, "0.00"), MyFontCotation, -Bm / 2, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * coeff2, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, d + Bm, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, d + Bm, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "λ", MyFontCotation, -Bm / 2, d + Bm, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, d + Bm, -Bm / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        'Libération de ressources de GDI+
        MyPen.Dispose()
        MyPen2.Dispose()
    End Sub

    Public Sub DrawRho(ByRef MyGr As System.Drawing.Graphics, MyParAff As strucAffichage, indSelected As Integer)
        Dim Bm As Single 'Graduation
        Dim d As Double
        Dim coeff1 As Double
        Dim coeff2 As Double
        Dim i As Integer
        Dim MyPen As Drawing.Pen
        Dim MyPen2 As Drawing.Pen
        'Initialisation
        Bm = CSng(MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed)
        MyPen2 = New System.Drawing.Pen(Drawing.Color.Black)
        MyPen2.DashStyle = Drawing.Drawing2D.DashStyle.Dash
        MyPen = New System.Drawing.Pen(Drawing.Color.Blue)
        MyPen.Width = 2

        'Facteurs ajustés
        d = Math.Max(Me.maxT_Rho, Me.maxRho)
        coeff2 = If(d = 0 OrElse Me.maxRho = 0, 1, d / Me.maxRho)
        coeff1 = If(d = 0 OrElse Me.maxT_Rho = 0, 1, d / Me.maxT_Rho)

        'Dessin de la courbe et des axes
        AddCerclePlein(MyGr, Brushes.Black, Me.Rho(0, 0) * coeff1, Me.Rho(1, 0) * coeff2, CSng(Bm / 3), MyParAff, True)
        For i = 1 To Me.nbPointsRho - 1
            AddLigne(MyGr, MyPen, Me.Rho(0, i - 1) * coeff1, Me.Rho(1, i - 1) * coeff2, Me.Rho(0, i) * coeff1, Me.Rho(1, i) * coeff2, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.Rho(0, i) * coeff1, Me.Rho(1, i) * coeff2, CSng(Bm / 3), MyParAff, True)
        Next i
        AddCerclePlein(MyGr, Brushes.Red, Me.Rho(0, indSelected) * coeff1, Me.Rho(1, indSelected) * coeff2, CSng(Bm / 3), MyParAff, True)

        AddLigne(MyGr, MyPen2, Me.Rho(0, indSelected) * coeff1, 0, Me.Rho(0, indSelected) * coeff1, Me.Rho(1, indSelected) * coeff2, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Me.Rho(0, indSelected)), MyFontCotation, Me.Rho(0, indSelected) * coeff1, -Bm / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, MyPen2, 0, Me.Rho(1, indSelected) * coeff2, Me.Rho(0, indSelected) * coeff1, Me.Rho(1, indSelected) * coeff2, MyParAff)
        AddTexte(MyGr, Brushes.Black, CStr(Me.Rho(1, indSelected)), MyFontCotation, -Bm / 2, Me.Rho(1, indSelected) * coeff2, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, d + Bm, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, d + Bm, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "ρ", MyFontCotation, -Bm / 2, d + Bm, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, d + Bm, -Bm / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        'Libération de ressources de GDI+
        MyPen.Dispose()
        MyPen2.Dispose()
    End Sub

    ''' <summary>
    ''' Despite the name, only maxima are computed. Temperature and value maxima are tracked
    ''' separately, so they may come from different points. At least one column must exist, and
    ''' nbPointsCP must not exceed the array's column count.
    ''' </summary>
    Public Sub FindMaxMinCP()
        Dim i As Integer

        Me.maxT_CP = Me.CP(0, 0)
        Me.maxCP = Me.CP(1, 0)
        For i = 1 To Me.nbPointsCP - 1
            If Me.maxT_CP < Me.CP(0, i) Then
                Me.maxT_CP = Me.CP(0, i)
            End If
            If Me.maxCP < Me.CP(1, i) Then
                Me.maxCP = Me.CP(1, i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' The stored maxima are raw values. DrawLambda applies the multiplier itself.
    ''' </summary>
    Public Sub FindMaxMinLambda()
        Dim i As Integer

        Me.maxT_Lambda = Me.Lambda(0, 0)
        Me.maxLambda = Me.Lambda(1, 0)
        For i = 1 To Me.nbPointsLambda - 1
            If Me.maxT_Lambda < Me.Lambda(0, i) Then
                Me.maxT_Lambda = Me.Lambda(0, i)
            End If
            If Me.maxLambda < Me.Lambda(1, i) Then
                Me.maxLambda = Me.Lambda(1, i)
            End If
        Next i
    End Sub

    Public Sub FindMaxMinRho()
        Dim i As Integer

        Me.maxT_Rho = Me.Rho(0, 0)
        Me.maxRho = Me.Rho(1, 0)
        For i = 1 To Me.nbPointsRho - 1
            If Me.maxT_Rho < Me.Rho(0, i) Then
                Me.maxT_Rho = Me.Rho(0, i)
            End If
            If Me.maxRho < Me.Rho(1, i) Then
                Me.maxRho = Me.Rho(1, i)
            End If
        Next i
    End Sub

    Public Function IsTheSame(MyMaterial As cls_ProtectionMaterial) As Boolean
        Dim ii As Integer
        With MyMaterial
            ' The point counts are compared first, so the loops below can index both materials'
            ' arrays with the same range. A material passed as Nothing fails here.
            IsTheSame = (Me.Name = .Name) AndAlso
                (Math.Abs(Me.ThicknessMin - .ThicknessMin) <= 0.000001 / kLengthUnits(2)) AndAlso
                (Me.nbPointsCP = .nbPointsCP) AndAlso
                (Me.nbPointsLambda = .nbPointsLambda) AndAlso
                (Me.nbPointsRho = .nbPointsRho)

            If IsTheSame Then
                ' Every value, temperatures and property values alike, must lie within 0.000001 /
                ' kLengthUnits(2) of its counterpart. The loop does not stop at the first
                ' mismatch, but once IsTheSame is False it stays False. Columns beyond nbPointsCP
                ' are not compared.
                For ii = 0 To Me.nbPointsCP - 1
                    If (Math.Abs(Me.CP(0, ii) - .CP(0, ii)) > 0.000001 / kLengthUnits(2)) OrElse (Math.Abs(Me.CP(1, ii) - .CP(1, ii)) > 0.000001 / kLengthUnits(2)) Then
                        IsTheSame = False
                    End If
                Next ii
            End If
            If IsTheSame Then
                ' This is checked only if CP matched, so a mismatch skips all later comparisons.
                For ii = 0 To Me.nbPointsLambda - 1
                    If (Math.Abs(Me.Lambda(0, ii) - .Lambda(0, ii)) > 0.000001 / kLengthUnits(2)) OrElse (Math.Abs(Me.Lambda(1, ii) - .Lambda(1, ii)) > 0.000001 / kLengthUnits(2)) Then
                        IsTheSame = False
                    End If
                Next ii
            End If
            If IsTheSame Then
                For ii = 0 To Me.nbPointsRho - 1
                    If (Math.Abs(Me.Rho(0, ii) - .Rho(0, ii)) > 0.000001 / kLengthUnits(2)) OrElse (Math.Abs(Me.Rho(1, ii) - .Rho(1, ii)) > 0.000001 / kLengthUnits(2)) Then
                        IsTheSame = False
                    End If
                Next ii
            End If
        End With
    End Function

End Class
