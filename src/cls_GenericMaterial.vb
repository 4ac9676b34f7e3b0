' Describes a material by three piecewise-linear tables, CP, Lambda and Rho, each paired with a
' separate point count. Initialise allocates two-point tables. The FindMaxMin methods scan a table
' for its largest abscissa and value, and the matching Draw method uses those maxima to scale and
' plot that table with one highlighted point. The copy constructor and Initialise leave the max
' fields untouched, so FindMaxMin must run after a table changes and before it is drawn. IsTheSame
' compares two materials field by field within a fixed tolerance.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Elnevik_Analys2D_A3C

Public Class cls_GenericMaterial

    Public Name As String 'Nom
    Public ThicknessMin As Double 'Epaisseur min de mesure
    ''' <summary>
    ''' Each nbPoints field must equal the second dimension length of its table, because the loops
    ''' and IsTheSame index the table from 0 to nbPoints - 1 without checking the array.
    ''' </summary>
    Public nbPointsCP As Integer 'Nombre de points de mesure
    ''' <summary>
    ''' The code indexes these tables as (row, point): row 0 is the abscissa plotted on the T axis,
    ''' row 1 is the value, and the point number is the second index.
    ''' </summary>
    Public CP As Double(,) 'Points de mesure : colonne 0 = ep ; colonne 1 = CP
    Public nbPointsLambda As Integer 'Nombre de points de mesure
    Public Lambda As Double(,) 'Points de mesure : colonne 0 = ep ; colonne 1 = lambda
    Public nbPointsRho As Integer 'Nombre de points de mesure
    Public Rho As Double(,) 'Points de mesure : colonne 0 = ep ; colonne 1 = CP
    ''' <summary>
    ''' Largest abscissa and largest value of each table; only the matching FindMaxMin method sets
    ''' them, and the matching Draw method reads them to scale its axes. They are zero on a new or
    ''' copied instance until then.
    ''' </summary>
    Public maxT_CP As Double
    Public maxCP As Double
    Public maxT_Lambda As Double
    Public maxLambda As Double
    Public maxT_Rho As Double
    Public maxRho As Double

    Public Sub New()
        Me.Name = String.Empty
    End Sub

    ''' <summary>
    ''' Each table is cloned, so the source must have all three tables allocated, or Clone on
    ''' Nothing throws, and the new arrays share no storage with the source. The max fields are not
    ''' copied and stay zero until the FindMaxMin methods run.
    ''' </summary>
    Public Sub New(ByVal MyProtectionMaterial As cls_GenericMaterial)
        Me.Name = String.Empty
        With MyProtectionMaterial
            Me.Name = .Name
            Me.ThicknessMin = .ThicknessMin
            Me.nbPointsCP = .nbPointsCP
            Me.CP = CType(.CP.Clone, Double(,))
            Me.nbPointsLambda = .nbPointsLambda
            Me.Lambda = CType(.Lambda.Clone, Double(,))
            Me.nbPointsRho = .nbPointsRho
            Me.Rho = CType(.Rho.Clone, Double(,))
        End With
    End Sub

    ''' <summary>
    ''' Resets all three tables to two points with abscissas 20 and 1200; ReDim discards the old
    ''' contents, so every value row restarts at 0. ThicknessMin goes through
    ''' kLengthUnits(eLengthUnits.Millimeter), so its stored number follows that conversion factor.
    ''' </summary>
    Public Sub Initialise()
        Me.ThicknessMin = 100 / kLengthUnits(eLengthUnits.Millimeter)
        ' The Double literal 2.0# is converted to the Integer count 2.
        Me.nbPointsCP = 2.0#
        ' Bounds are inclusive, so (1, nbPointsCP - 1) gives 2 rows by nbPointsCP points.
        ReDim Me.CP(1, Me.nbPointsCP - 1)
        Me.CP(0, 0) = 20
        Me.CP(0, 1) = 1200
        Me.nbPointsLambda = 2.0#
        ReDim Me.Lambda(1, Me.nbPointsLambda - 1)
        Me.Lambda(0, 0) = 20
        Me.Lambda(0, 1) = 1200
        Me.nbPointsRho = 2.0#
        ReDim Me.Rho(1, Me.nbPointsRho - 1)
        Me.Rho(0, 0) = 20
        Me.Rho(0, 1) = 1200

    End Sub

    ''' <summary>
    ''' Draws the CP table as a polyline in a square frame, with both axes stretched so that their
    ''' largest data value reaches maxT. The selected point is marked in red, and dashed dimension
    ''' lines from it to each axis carry its abscissa and value. maxT_CP and maxCP must be current,
    ''' so FindMaxMinCP runs first, and indSelected must lie in 0 to nbPointsCP - 1.
    ''' </summary>
    Public Sub DrawCP(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)
        Dim i As Integer
        Dim RaySymbolePoint As Single

        Dim pen As Pen
        Dim penCote As Pen

        penCote = New Pen(Color.Black)
        penCote.DashStyle = Drawing2D.DashStyle.Dash

        pen = New Pen(Color.Blue)
        pen.Width = 2.0!


        Dim maxT As Double
        Dim RedT As Double
        Dim RedY As Double

        ' Marker size and label offset come from the height of one character of MyFontCotation
        ' divided by MyParAff.CRed, so they follow the font rather than the data range.
        RaySymbolePoint = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed

        ' Example: maxT_CP = 1200 and maxCP = 600 give maxT = 1200, RedT = 1 and RedY = 2, so the
        ' point (1200, 600) is drawn at (1200, 1200). A zero maximum keeps its factor at 1 instead
        ' of dividing by zero.
        maxT = Math.Max(Me.maxT_CP, Me.maxCP)
        If maxT = 0 OrElse Me.maxCP = 0 Then
            RedY = 1
        Else
            RedY = maxT / Me.maxCP
        End If
        If maxT = 0 OrElse Me.maxT_CP = 0 Then
            RedT = 1
        Else
            RedT = maxT / Me.maxT_CP
        End If


        ' Point 0 gets a black marker, and the loop joins each later point to the previous one and
        ' puts a white marker on it. The red marker drawn afterwards covers whichever point is
        ' selected.
        AddCerclePlein(MyGr, Brushes.Black, Me.CP(0, 0) * RedT, Me.CP(1, 0) * RedY, RaySymbolePoint / 3, MyParAff, True)

        For i = 1 To Me.nbPointsCP - 1
            AddLigne(MyGr, pen, Me.CP(0, i - 1) * RedT, Me.CP(1, i - 1) * RedY, Me.CP(0, i) * RedT, Me.CP(1, i) * RedY, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.CP(0, i) * RedT, Me.CP(1, i) * RedY, RaySymbolePoint / 3, MyParAff, True)
        Next

        AddCerclePlein(MyGr, Brushes.Red, Me.CP(0, indSelected) * RedT, Me.CP(1, indSelected) * RedY, RaySymbolePoint / 3, MyParAff, True)

        ' The dimension lines use scaled positions, but the labels print the raw table values, so
        ' the axes read in data units despite the stretching.
        AddLigne(MyGr, penCote, Me.CP(0, indSelected) * RedT, 0, Me.CP(0, indSelected) * RedT, Me.CP(1, indSelected) * RedY, MyParAff)
        AddTexte(MyGr, Brushes.Black, Me.CP(0, indSelected), MyFontCotation, Me.CP(0, indSelected) * RedT, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, penCote, 0, Me.CP(1, indSelected) * RedY, Me.CP(0, indSelected) * RedT, Me.CP(1, indSelected) * RedY, MyParAff)
        AddTexte(MyGr, Brushes.Black, Me.CP(1, indSelected), MyFontCotation, -RaySymbolePoint / 2, Me.CP(1, indSelected) * RedY, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        ' Both arrows extend one marker size past maxT, the largest scaled abscissa and value
        ' whenever their maxima are nonzero.
        AddFleche(MyGr, Pens.Black, 0, 0, maxT + RaySymbolePoint, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, maxT + RaySymbolePoint, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "CP", MyFontCotation, -RaySymbolePoint / 2, maxT + RaySymbolePoint, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, maxT + RaySymbolePoint, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        ' Only the two pens created in this call are disposed; the shared Pens and Brushes objects
        ' are left alone.
        pen.Dispose()
        penCote.Dispose()
    End Sub
    ''' <summary>
    ''' Same layout as DrawCP, except that every Lambda value is multiplied by
    ''' FireConstants.AMPLILAMBDA before scaling, so the value axis shows the amplified value.
    ''' FindMaxMinLambda must run first.
    ''' </summary>
    Public Sub DrawLambda(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)
        Dim i As Integer
        Dim RaySymbolePoint As Single

        Dim pen As Pen
        Dim penCote As Pen

        penCote = New Pen(Color.Black)
        penCote.DashStyle = Drawing2D.DashStyle.Dash

        pen = New Pen(Color.Blue)
        pen.Width = 2.0!


        Dim maxT As Double
        Dim RedT As Double
        Dim RedY As Double

        RaySymbolePoint = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed
        ' The stored maximum is amplified here too, so RedY maps the amplified maximum onto maxT;
        ' for instance, maxT_Lambda = 1200 with an amplified maximum of 300 gives RedY = 4.
        maxT = Math.Max(Me.maxT_Lambda, Me.maxLambda * FireConstants.AMPLILAMBDA)
        If maxT = 0 OrElse Me.maxLambda * FireConstants.AMPLILAMBDA = 0 Then
            RedY = 1
        Else
            RedY = maxT / (Me.maxLambda * FireConstants.AMPLILAMBDA)
        End If
        If maxT = 0 OrElse Me.maxT_Lambda = 0 Then
            RedT = 1
        Else
            RedT = maxT / Me.maxT_Lambda
        End If


        AddCerclePlein(MyGr, Brushes.Black, Me.Lambda(0, 0) * RedT, Me.Lambda(1, 0) * FireConstants.AMPLILAMBDA * RedY, RaySymbolePoint / 3, MyParAff, True)

        For i = 1 To Me.nbPointsLambda - 1
            AddLigne(MyGr, pen, Me.Lambda(0, i - 1) * RedT, Me.Lambda(1, i - 1) * FireConstants.AMPLILAMBDA * RedY, Me.Lambda(0, i) * RedT, Me.Lambda(1, i) * FireConstants.AMPLILAMBDA * RedY, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.Lambda(0, i) * RedT, Me.Lambda(1, i) * FireConstants.AMPLILAMBDA * RedY, RaySymbolePoint / 3, MyParAff, True)
        Next

        AddCerclePlein(MyGr, Brushes.Red, Me.Lambda(0, indSelected) * RedT, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * RedY, RaySymbolePoint / 3, MyParAff, True)

        AddLigne(MyGr, penCote, Me.Lambda(0, indSelected) * RedT, 0, Me.Lambda(0, indSelected) * RedT, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * RedY, MyParAff)
        AddTexte(MyGr, Brushes.Black, Me.Lambda(0, indSelected), MyFontCotation, Me.Lambda(0, indSelected) * RedT, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, penCote, 0, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * RedY, Me.Lambda(0, indSelected) * RedT, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * RedY, MyParAff)
        ' Unlike the abscissa label and the CP and Rho value labels, this label is passed through
        ' Format with "0.00".
        AddTexte(MyGr, Brushes.Black, Format(Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA, "0.00"), MyFontCotation, -RaySymbolePoint / 2, Me.Lambda(1, indSelected) * FireConstants.AMPLILAMBDA * RedY, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, maxT + RaySymbolePoint, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, maxT + RaySymbolePoint, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "λ", MyFontCotation, -RaySymbolePoint / 2, maxT + RaySymbolePoint, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, maxT + RaySymbolePoint, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        pen.Dispose()
        penCote.Dispose()
    End Sub
    ''' <summary>
    ''' Same as DrawCP for the Rho table, with ρ on the value axis; FindMaxMinRho must have set
    ''' maxT_Rho and maxRho for the scaling to match the data.
    ''' </summary>
    Public Sub DrawRho(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal indSelected As Integer)
        Dim i As Integer
        Dim RaySymbolePoint As Single

        Dim pen As Pen
        Dim penCote As Pen

        penCote = New Pen(Color.Black)
        penCote.DashStyle = Drawing2D.DashStyle.Dash

        pen = New Pen(Color.Blue)
        pen.Width = 2.0!


        Dim maxT As Double
        Dim RedT As Double
        Dim RedY As Double

        RaySymbolePoint = MyGr.MeasureString("A", MyFontCotation).Height / MyParAff.CRed

        maxT = Math.Max(Me.maxT_Rho, Me.maxRho)
        If maxT = 0 OrElse Me.maxRho = 0 Then
            RedY = 1
        Else
            RedY = maxT / Me.maxRho
        End If
        If maxT = 0 OrElse Me.maxT_Rho = 0 Then
            RedT = 1
        Else
            RedT = maxT / Me.maxT_Rho
        End If


        AddCerclePlein(MyGr, Brushes.Black, Me.Rho(0, 0) * RedT, Me.Rho(1, 0) * RedY, RaySymbolePoint / 3, MyParAff, True)

        For i = 1 To Me.nbPointsRho - 1
            AddLigne(MyGr, pen, Me.Rho(0, i - 1) * RedT, Me.Rho(1, i - 1) * RedY, Me.Rho(0, i) * RedT, Me.Rho(1, i) * RedY, MyParAff)
            AddCerclePlein(MyGr, Brushes.White, Me.Rho(0, i) * RedT, Me.Rho(1, i) * RedY, RaySymbolePoint / 3, MyParAff, True)
        Next

        AddCerclePlein(MyGr, Brushes.Red, Me.Rho(0, indSelected) * RedT, Me.Rho(1, indSelected) * RedY, RaySymbolePoint / 3, MyParAff, True)

        AddLigne(MyGr, penCote, Me.Rho(0, indSelected) * RedT, 0, Me.Rho(0, indSelected) * RedT, Me.Rho(1, indSelected) * RedY, MyParAff)
        AddTexte(MyGr, Brushes.Black, Me.Rho(0, indSelected), MyFontCotation, Me.Rho(0, indSelected) * RedT, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Center, VerticalAlignement.Top)
        AddLigne(MyGr, penCote, 0, Me.Rho(1, indSelected) * RedY, Me.Rho(0, indSelected) * RedT, Me.Rho(1, indSelected) * RedY, MyParAff)
        AddTexte(MyGr, Brushes.Black, Me.Rho(1, indSelected), MyFontCotation, -RaySymbolePoint / 2, Me.Rho(1, indSelected) * RedY, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Middle)

        AddFleche(MyGr, Pens.Black, 0, 0, maxT + RaySymbolePoint, 0, MyParAff, False, True)
        AddFleche(MyGr, Pens.Black, 0, 0, 0, maxT + RaySymbolePoint, MyParAff, False, True)
        AddTexte(MyGr, Brushes.Black, "ρ", MyFontCotation, -RaySymbolePoint / 2, maxT + RaySymbolePoint, 0, MyParAff, HorizontalAlignment.Right, VerticalAlignement.Bottom)
        AddTexte(MyGr, Brushes.Black, "T", MyFontCotation, maxT + RaySymbolePoint, -RaySymbolePoint / 2, 0, MyParAff, HorizontalAlignment.Left, VerticalAlignement.Top)

        pen.Dispose()
        penCote.Dispose()
    End Sub

    ''' <summary>
    ''' Only maxima are computed. The scan starts from point 0 and tracks the largest abscissa and
    ''' the largest value independently, so they may come from different points: abscissas 20, 1200
    ''' with values 500, 300 give maxT_CP = 1200 and maxCP = 500. With one point the loop is skipped
    ''' and point 0 supplies both.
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
    ''' Scans Lambda the same way; maxLambda stays unamplified, because DrawLambda applies
    ''' FireConstants.AMPLILAMBDA itself.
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
    ''' <summary>
    ''' Scans Rho the same way to set maxT_Rho and maxRho.
    ''' </summary>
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

    ''' <summary>
    ''' Returns True only when the names match, the three point counts are equal, and ThicknessMin
    ''' and every table entry differ by at most 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter). The
    ''' same length-based tolerance applies to abscissas and values alike, and the max fields are
    ''' not compared.
    ''' </summary>
    Public Function IsTheSame(ByVal MyMaterial As cls_GenericMaterial) As Boolean
        Dim iCP As Integer, iLambda As Integer, iRho As Integer
        Dim LOK As Boolean
        With MyMaterial
            ' Counts are compared before any table is read, and each table loop runs only while
            ' LOK is still True, so a count mismatch stops the comparison before the loops index
            ' the other material's arrays.
            LOK = (Me.Name = .Name AndAlso
                Math.Abs(Me.ThicknessMin - .ThicknessMin) <= 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) AndAlso
                Me.nbPointsCP = .nbPointsCP AndAlso
                Me.nbPointsLambda = .nbPointsLambda AndAlso
                Me.nbPointsRho = .nbPointsRho
                    )
            If LOK = True Then
                For iCP = 0 To Me.nbPointsCP - 1
                    If Math.Abs(Me.CP(0, iCP) - .CP(0, iCP)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) OrElse
                        Math.Abs(Me.CP(1, iCP) - .CP(1, iCP)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) Then
                        ' The loop keeps running after a mismatch, but LOK cannot turn back to
                        ' True, and the later tables are skipped by their LOK checks.
                        LOK = False
                    End If
                Next
            End If
            If LOK = True Then
                For iLambda = 0 To Me.nbPointsLambda - 1
                    If Math.Abs(Me.Lambda(0, iLambda) - .Lambda(0, iLambda)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) OrElse
                        Math.Abs(Me.Lambda(1, iLambda) - .Lambda(1, iLambda)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) Then
                        LOK = False
                    End If
                Next
            End If
            If LOK = True Then
                For iRho = 0 To Me.nbPointsRho - 1
                    If Math.Abs(Me.Rho(0, iRho) - .Rho(0, iRho)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) OrElse
                        Math.Abs(Me.Rho(1, iRho) - .Rho(1, iRho)) > 1.0E-05 / kLengthUnits(eLengthUnits.Millimeter) Then
                        LOK = False
                    End If
                Next
            End If
        End With
        Return LOK
    End Function

End Class
