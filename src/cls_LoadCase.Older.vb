Public Class cls_LoadCase

    Public Notation As String
    Public Description As String

    ''' <summary>
    ''' Psi0, Psi1 and Psi2 default to 1.
    ''' </summary>
    Public Psi0 As Double = 1
    Public Psi1 As Double = 1
    Public Psi2 As Double = 1
    Public ConcentratedLoads As New List(Of cls_ConcentratedLoads)
    Public DistributedLoads As New List(Of cls_DistributedLoads)
    ''' <summary>
    ''' Index 0 is the end at x = 0 and index 1 the end at x = L.
    ''' </summary>
    Public EndMoments(1) As Double
    Public AxialForce As Double
    Public SurfaceLoad As Double
    ''' <summary>
    ''' Section abscissas from 0 to L in ascending order. Every result array below is indexed the
    ''' same way, so each must be recomputed whenever this list is rebuilt.
    ''' </summary>
    Public xSections As New List(Of Double)
    ' Bending about major principal axis ywc
    Public MEd() As Double
    ''' <summary>
    ''' There are two values per section: index 0 is the shear just left of it and index 1 just
    ''' right of it, so the jump under a concentrated load is held at one x. MEd keeps a single
    ''' value per section.
    ''' </summary>
    Public VEd(,) As Double
    Public Mmax, xMmax As Double
    Public Mmin, xMmin As Double
    Public Vmax, xVmax As Double
    Public Vmin, xVmin As Double
    Public w() As Double
    Public Wmax, xWmax As Double
    Public Wmin, xWmin As Double
    ''' <summary>
    ''' Reaction sums from the last InternalForces run.
    ''' </summary>
    Public Total_RVL As Double
    Public Total_RVR As Double
    Public Total_RML As Double

    Public ConcentratedLoads_zz As New List(Of cls_ConcentratedLoads)
    Public DistributedLoads_zz As New List(Of cls_DistributedLoads)
    Public EndMoments_zz(1) As Double
    Public SurfaceLoad_zz As Double
    ' Bending about minor principal axis zwc
    Public MEd_zz() As Double
    Public VEd_zz(,) As Double

    Public Mmax_zz, xMmax_zz As Double
    Public Mmin_zz, xMmin_zz As Double
    Public Vmax_zz, xVmax_zz As Double
    Public Vmin_zz, xVmin_zz As Double
    Public w_zz() As Double
    Public Wmax_zz, xWmax_zz As Double
    Public Wmin_zz, xWmin_zz As Double
    Public Total_RVL_zz As Double
    Public Total_RVR_zz As Double
    Public Total_RML_zz As Double

    ''' <summary>
    ''' Any nonzero load on either axis makes the case defined. AxialForce alone is enough, though
    ''' neither InternalForces nor Deflections reads it.
    ''' </summary>
    Public ReadOnly Property IsDefined() As Boolean
        Get
            ' Yes if loads for along y or z axes and for this segment
            If ConcentratedLoads.Count > 0 Or DistributedLoads.Count > 0 Then Return True
            If EndMoments(0) <> 0 Then Return True
            If EndMoments(1) <> 0 Then Return True
            If AxialForce <> 0 Then Return True
            If SurfaceLoad <> 0 Then Return True

            If ConcentratedLoads_zz.Count > 0 Or DistributedLoads_zz.Count > 0 Then Return True
            If EndMoments_zz(0) <> 0 Then Return True
            If EndMoments_zz(1) <> 0 Then Return True
            If SurfaceLoad_zz <> 0 Then Return True
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Gives the uniform load per unit length: the surface load times the mean of the two widths.
    ''' LeftWidth = 2, RightWidth = 3 and SurfaceLoad = 1.5 give 3.75. As the Default property it is
    ''' read as MyLoadCase(MyMember).
    ''' </summary>
    Default Public ReadOnly Property UniformLoad(ByVal MyMember As cls_Member) As Double
        Get
            Return CDbl(CDbl(MyMember.LeftWidth + MyMember.RightWidth) / 2) * CDbl(SurfaceLoad)
        End Get
    End Property
    Public ReadOnly Property UniformLoad_zz(ByVal MyMember As cls_Member) As Double
        Get
            Return CDbl(CDbl(MyMember.LeftWidth + MyMember.RightWidth) / 2) * CDbl(SurfaceLoad_zz)
        End Get
    End Property

    ''' <summary>
    ''' A new case has no loads, so IsDefined is False, and xSections stays empty until
    ''' SectionsDefinition runs. The field initialisers already set these values; the lines below
    ''' restate them.
    ''' </summary>
    Public Sub New(ByVal MyNotation As String, ByVal MyDescription As String)

        Me.Notation = MyNotation
        Me.Description = MyDescription

        Me.Psi0 = 1
        Me.Psi1 = 1
        Me.Psi2 = 1
        Me.ConcentratedLoads.Clear()
        Me.DistributedLoads.Clear()
        Me.AxialForce = 0
        Me.EndMoments(0) = 0
        Me.EndMoments(1) = 0
        Me.SurfaceLoad = 0

        Me.ConcentratedLoads_zz.Clear()
        Me.DistributedLoads_zz.Clear()
        Me.EndMoments_zz(0) = 0
        Me.EndMoments_zz(1) = 0
        Me.SurfaceLoad_zz = 0

    End Sub

    ''' <summary>
    ''' Each load is rebuilt through its own constructor, so the two cases never share a load list.
    ''' Results (MEd, VEd, w, extremes and totals) are not carried over; run InternalForces and
    ''' Deflections on the copy.
    ''' </summary>
    Public Sub New(ByVal MyLoadCase As cls_LoadCase)
        ' --------------------------------------------------------------------------------
        ' *** New function (comes from duplication  of MyLoadCase)                      ***
        ' --------------------------------------------------------------------------------

        Dim iPnt_1 As Integer
        Dim iPnt_2 As Integer
        Dim iPnt_1_zz As Integer
        Dim iPnt_2_zz As Integer
        Dim i_zz As Integer

        Me.Notation = MyLoadCase.Notation
        Me.Description = MyLoadCase.Description
        Me.Psi0 = MyLoadCase.Psi0
        Me.Psi1 = MyLoadCase.Psi1
        Me.Psi2 = MyLoadCase.Psi2

        ' Concentrated Loads
        Me.ConcentratedLoads.Clear()
        For iPnt_1 = 0 To MyLoadCase.ConcentratedLoads.Count - 1

            Me.ConcentratedLoads.Add(New cls_ConcentratedLoads(MyLoadCase.ConcentratedLoads.Item(iPnt_1)))

        Next iPnt_1

        ' Distributed Load
        Me.DistributedLoads.Clear()
        For iPnt_2 = 0 To MyLoadCase.DistributedLoads.Count - 1

            Me.DistributedLoads.Add(New cls_DistributedLoads(MyLoadCase.DistributedLoads.Item(iPnt_2)))

        Next iPnt_2

        ' Axial Forces
        Me.AxialForce = MyLoadCase.AxialForce

        ' End Moments at each end
        For iPnt_1 = 0 To 1

            Me.EndMoments(iPnt_1) = MyLoadCase.EndMoments(iPnt_1)

        Next iPnt_1

        ' Surface Loads
        Me.SurfaceLoad = MyLoadCase.SurfaceLoad

        ' zz
        ' Concentrated Loads
        Me.ConcentratedLoads_zz.Clear()
        For iPnt_1_zz = 0 To MyLoadCase.ConcentratedLoads_zz.Count - 1

            Me.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyLoadCase.ConcentratedLoads_zz.Item(iPnt_1_zz)))

        Next iPnt_1_zz

        ' Distributed Load
        Me.DistributedLoads_zz.Clear()
        For iPnt_2_zz = 0 To MyLoadCase.DistributedLoads_zz.Count - 1

            Me.DistributedLoads_zz.Add(New cls_DistributedLoads(MyLoadCase.DistributedLoads_zz.Item(iPnt_2_zz)))

        Next iPnt_2_zz


        ' End Moments at each end
        For i_zz = 0 To 1

            Me.EndMoments_zz(i_zz) = MyLoadCase.EndMoments_zz(i_zz)

        Next i_zz

        ' Surface Loads
        Me.SurfaceLoad_zz = MyLoadCase.SurfaceLoad_zz

        ' Sections of the member
        Me.xSections.Clear()
        ' AddRange copies the values, so later changes to either list do not affect the other.
        Me.xSections.AddRange(MyLoadCase.xSections)

    End Sub

    ''' <summary>
    ''' Builds the sections used for calculation and plotting: 21 even points, then every load edge
    ''' and lateral restraint. L = 6 gives 0, 0.3 up to 6, and a load at 1.0 adds a 22nd section
    ''' between 0.9 and 1.2. Run it again after loads or length change, since all result arrays are
    ''' indexed by these sections.
    ''' </summary>
    Public Sub SectionsDefinition(ByVal MyMember As cls_Member)
        ' --------------------------------------------------------------------------------
        ' *** xSection List Definition (used for plotting)                              ***
        ' --------------------------------------------------------------------------------
        Dim iPnt As Integer
        Dim iLoads As Integer
        Dim iLoads_zz As Integer

        ' default: divide into 20 parts
        xSections.Clear()
        For iPnt = 0 To 20
            xSections.Add(MyMember.Length / 20 * iPnt)
        Next iPnt

        ' add potential sections where concentrated load are defined
        For iLoads = 0 To ConcentratedLoads.Count - 1
            ' Load edges get their own sections so the jumps and kinks of the diagrams fall
            ' exactly on a section.
            AddSectionIntoListSections(ConcentratedLoads.Item(iLoads).x)
        Next iLoads

        ' add potential sections where distributed load are defined
        For iLoads = 0 To DistributedLoads.Count - 1
            AddSectionIntoListSections(DistributedLoads.Item(iLoads).x1)
            AddSectionIntoListSections(DistributedLoads.Item(iLoads).x2)
        Next iLoads

        ' add potential sections where concentrated load are defined
        For iLoads_zz = 0 To ConcentratedLoads_zz.Count - 1
            AddSectionIntoListSections(ConcentratedLoads_zz.Item(iLoads_zz).x)
        Next iLoads_zz

        ' add potential sections where distributed load are defined
        For iLoads_zz = 0 To DistributedLoads_zz.Count - 1
            AddSectionIntoListSections(DistributedLoads_zz.Item(iLoads_zz).x1)
            AddSectionIntoListSections(DistributedLoads_zz.Item(iLoads_zz).x2)
        Next iLoads_zz

        ' Lateral Restraints
        If MyMember.LateralRestraints.IsContinue = False Then
            For iPnt = 0 To MyMember.LateralRestraints.xSections.Count - 1
                AddSectionIntoListSections(MyMember.LateralRestraints.xSections.Item(iPnt))
            Next iPnt
        End If

    End Sub

    Public Sub InternalForces(ByVal MyMember As cls_Member)
        ' --------------------------------------------------------------------------------
        ' *** Definition of Internal Forces (Shear Force and Bending Forces)            ***
        ' *** Relative to the Major Principal Axis (ywc)                                ***
        ' --------------------------------------------------------------------------------

        Dim q1, q2 As Double
        Dim x1, x2, x As Double
        Dim L As Double = MyMember.Length
        Dim RVL, RVR, RML As Double
        Dim iLoads, iPnt As Integer

        ' These arrays are sized from xSections, so SectionsDefinition must have run for the
        ' current member and loads. With an empty list the reads of index 0 below throw.
        ReDim VEd(0 To xSections.Count - 1, 0 To 1)
        ReDim MEd(0 To xSections.Count - 1)

        ' Initialisation of Reactions
        Total_RVL = 0
        ' Totals are summed over every load. Total_RVR stays 0 for a cantilever, and Total_RML
        ' stays 0 for a simply supported beam.
        Total_RVR = 0
        Total_RML = 0

        ' --------------------------------------------------------------------------------
        ' *** bending about (Hyz) axis - RML corresponds to the reaction moment at Left ***
        ' --------------------------------------------------------------------------------

        ' Definition of Reactions 
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Equilibrium Equations
            '
            ' RVL + RVR = No loads
            ' RML + RMR + [ Moment, Distributed, Concentrated loads ] = 0
            ' RMR = 0
            '
            RVL = (EndMoments(0) + Me.EndMoments(1)) / L
            ' For end moments alone the reactions are equal and opposite. With M0 = 10, M1 = 20
            ' and L = 5: RVL = 6, RVR = -6, MEd(0) = -10 and MEd(5) = 20. So EndMoments(0) enters
            ' MEd with the sign opposite to EndMoments(1).
            RVR = -RVL
            Total_RVL += RVL
            Total_RVR += RVR

        Else

            ' The cantilever is clamped at x = 0, where RML acts. EndMoments(0) is ignored, and
            ' EndMoments(1) gives a constant moment and no shear over the span.
            RML = -Me.EndMoments(1)
            RVL = 0
            Total_RML += RML
            Total_RVL += RVL

        End If

        ' Effect of end moments
        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side
        For iPnt = 0 To xSections.Count - 1

            ' This loop assigns rather than adds, so it must run before the load loops, which
            ' accumulate into the same arrays.
            x = xSections.Item(iPnt)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                VEd(iPnt, 0) = RVL
                VEd(iPnt, 1) = RVL
                MEd(iPnt) = RVL * x - EndMoments(0)
            Else

                VEd(iPnt, 0) = 0
                VEd(iPnt, 1) = 0
                MEd(iPnt) = Me.EndMoments(1)

            End If

        Next iPnt

        ' Reactions due to distributed loads
        ' Shear and Moment diagrams
        For iLoads = 0 To DistributedLoads.Count - 1

            q1 = DistributedLoads.Item(iLoads).q1
            x1 = DistributedLoads.Item(iLoads).x1

            q2 = DistributedLoads.Item(iLoads).q2
            x2 = DistributedLoads.Item(iLoads).x2

            ' The load is trapezoidal from x1 to x2. For q1 = 0 and q2 = 6 over 0 to L = 3 the
            ' formulas give RVL = 3 and RVR = 6, together the load of 9, with the support at the
            ' heavier end taking two thirds.
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

                RVL = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)

                ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

                RVR = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

                Total_RVL += RVL
                Total_RVR += RVR

            Else

                ' Left Moment Reaction : RML = - int{Zero to L} [q(x) * x dx]


                RML = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2

                ' On a cantilever the clamp takes the whole load: q1 = q2 = 2 over 0 to 4 gives
                ' RVL = 8 and RML = -16.
                RVL = (q1 + q2) * (x2 - x1) / 2

                Total_RML += RML
                Total_RVL += RVL

            End If

            ' Shear and Moment diagrams
            ' Loop for each defined section - BMD for both hand side
            For iPnt = 0 To xSections.Count - 1

                x = xSections.Item(iPnt)

                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    ' Before the load a section sees only the left reaction. Inside it, the load
                    ' between x1 and x is subtracted, with (x - x1) / (x2 - x1) the covered
                    ' fraction. Past x2 the section is read from the right support. The middle
                    ' branch runs only when x1 < x2, so its division never meets a zero span.
                    If x <= x1 Then
                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += RVL
                        MEd(iPnt) += RVL * x
                    ElseIf x1 < x And x < x2 Then
                        VEd(iPnt, 0) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                        VEd(iPnt, 1) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                        MEd(iPnt) += (RVL * x - (3 * q1 + (q2 - q1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6)
                    ElseIf x >= x2 Then
                        VEd(iPnt, 0) += -RVR
                        VEd(iPnt, 1) += -RVR
                        MEd(iPnt) += RVR * (L - x)
                    End If

                Else

                    ' Nothing acts beyond x2 towards the free end, so those sections get no shear
                    ' or moment from this load.
                    If x <= x1 Then
                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += RVL
                        MEd(iPnt) += (RML + RVL * x)
                    ElseIf x1 < x And x < x2 Then
                        VEd(iPnt, 0) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                        VEd(iPnt, 1) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                        MEd(iPnt) += (RML + RVL * x - (3 * q1 + (q2 - q1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6)
                    ElseIf x >= x2 Then
                        VEd(iPnt, 0) += 0
                        VEd(iPnt, 1) += 0
                        MEd(iPnt) += 0
                    End If

                End If


            Next iPnt 'Next section to be defined

        Next iLoads ' Next distributed load

        ' Reactions due to Uniform loads (surface + uniform loads)
        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side

        x1 = 0
        ' The surface load acts as a uniform load over the whole span. With x1 = 0 and x2 = L
        ' every section lies inside it, so no branch on x is needed. L must be non-zero here,
        ' since x2 - x1 = L is a divisor.
        q1 = Me.UniformLoad(MyMember)
        x2 = L
        q2 = q1
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

            RVL = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)

            ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

            RVR = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

            Total_RVL += RVL
            Total_RVR += RVR

        Else

            ' Left Moment Reaction : RML = - int{Zero to L} [q(x) * x dx]


            RML = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2

            RVL = (q1 + q2) * (x2 - x1) / 2

            Total_RML += RML
            Total_RVL += RVL

        End If

        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side
        For iPnt = 0 To xSections.Count - 1

            x = xSections.Item(iPnt)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                VEd(iPnt, 0) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                VEd(iPnt, 1) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                MEd(iPnt) += (RVL * x - (3 * q1 + (q2 - q1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6)

            Else

                VEd(iPnt, 0) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                VEd(iPnt, 1) += (RVL - (q1 + (q2 - q1) / 2 * (x - x1) / (x2 - x1)) * (x - x1))
                MEd(iPnt) += (RML + RVL * x - (3 * q1 + (q2 - q1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6)

            End If

        Next iPnt 'Next section to be defined

        ' Reactions due to concentrated loads
        ' Shear and Moment diagrams
        For iLoads = 0 To ConcentratedLoads.Count - 1

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Left vertical reaction

                RVL = ConcentratedLoads.Item(iLoads).F * (L - ConcentratedLoads.Item(iLoads).x) / L

                ' Right vertical reaction

                RVR = ConcentratedLoads.Item(iLoads).F * ConcentratedLoads.Item(iLoads).x / L

                Total_RVL += RVL
                Total_RVR += RVR

            Else

                ' Left Moment Reaction

                RML = -ConcentratedLoads.Item(iLoads).F * ConcentratedLoads.Item(iLoads).x

                ' The clamp takes F as shear and -F * x as moment.
                RVL = ConcentratedLoads.Item(iLoads).F

                Total_RML += RML
                Total_RVL += RVL

            End If

            ' Shear and Moment diagrams
            ' Loop for each defined section - BMD for both hand side
            For iPnt = 0 To xSections.Count - 1

                x = xSections.Item(iPnt)

                '
                ' SIMPLY-SUPPORTED
                '
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    If xSections.Item(iPnt) < ConcentratedLoads.Item(iLoads).x Then

                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += RVL
                        MEd(iPnt) += RVL * x

                    ElseIf x = ConcentratedLoads.Item(iLoads).x Then

                        ' At the load's own section the left side keeps RVL and the right side
                        ' drops by F. The exact equality finds this section because
                        ' SectionsDefinition put this very x into xSections or found it already
                        ' there. For F = 10 at x = 2 on L = 5: RVL = 6 and RVR = 4, the left shear
                        ' is 6, the right shear -4, and the moment 12.
                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += (RVL - ConcentratedLoads.Item(iLoads).F)
                        MEd(iPnt) += RVL * x

                    Else

                        VEd(iPnt, 0) += (RVL - ConcentratedLoads.Item(iLoads).F)
                        VEd(iPnt, 1) += (RVL - ConcentratedLoads.Item(iLoads).F)
                        MEd(iPnt) += RVR * (L - x)

                    End If

                    ' FREE
                Else

                    If xSections.Item(iPnt) < ConcentratedLoads.Item(iLoads).x Then

                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += RVL
                        MEd(iPnt) += (RML + RVL * x)

                    ElseIf xSections.Item(iPnt) = ConcentratedLoads.Item(iLoads).x Then

                        ' On a cantilever the moment at the load point is RML + F * x = 0, and
                        ' nothing acts beyond it, so only the left side keeps F.
                        VEd(iPnt, 0) += RVL
                        VEd(iPnt, 1) += 0
                        MEd(iPnt) += 0

                    Else

                        VEd(iPnt, 0) += 0
                        VEd(iPnt, 1) += 0
                        MEd(iPnt) += 0

                    End If

                End If

            Next iPnt 'Next section to be defined

        Next iLoads ' Next concentrated load.

        ' End Values
        VEd(0, 0) = 0
        ' Outside the beam the shear is zero. This line and the one above clear the left value at
        ' the first section and the right value at the last, so the diagram shows the reactions as
        ' jumps at the ends.
        VEd(xSections.Count - 1, 1) = 0

        ' Max & Min Values
        Mmax = MEd(0)
        ' Strict comparisons keep the first x on ties: equal peaks at 1.5 and 4.5 report 1.5.
        xMmax = xSections.Item(0)
        Mmin = MEd(0)
        xMmin = xSections.Item(0)

        For iPnt = 1 To xSections.Count - 1
            If Mmax < MEd(iPnt) Then
                Mmax = MEd(iPnt)
                xMmax = xSections.Item(iPnt)
            End If
            If Mmin > MEd(iPnt) Then
                Mmin = MEd(iPnt)
                xMmin = xSections.Item(iPnt)
            End If
        Next iPnt

        ' Both sides of every section are compared. Because the end values were cleared to 0, Vmax
        ' is never below 0 and Vmin never above 0.
        Vmax = Math.Max(VEd(0, 0), VEd(0, 1))
        xVmax = xSections.Item(0)
        Vmin = Math.Min(VEd(0, 0), VEd(0, 1))
        xVmin = xSections.Item(0)

        For iPnt = 1 To xSections.Count - 1

            If Vmax < VEd(iPnt, 0) Then
                Vmax = VEd(iPnt, 0)
                xVmax = xSections.Item(iPnt)
            End If
            If Vmax < VEd(iPnt, 1) Then
                Vmax = VEd(iPnt, 1)
                xVmax = xSections.Item(iPnt)
            End If
            If Vmin > VEd(iPnt, 0) Then
                Vmin = VEd(iPnt, 0)
                xVmin = xSections.Item(iPnt)
            End If
            If Vmin > VEd(iPnt, 1) Then
                Vmin = VEd(iPnt, 1)
                xVmin = xSections.Item(iPnt)
            End If

        Next iPnt

    End Sub

    ''' <summary>
    ''' This repeats the steps of InternalForces for the minor axis, with the _zz loads and results.
    ''' A change to one method should be mirrored in the other. Both axes share xSections, which
    ''' SectionsDefinition builds from both load sets.
    ''' </summary>
    Public Sub InternalForces_zz(ByVal MyMember As cls_Member)
        ' --------------------------------------------------------------------------------
        ' *** Definition of Internal Forces (Shear Force and Bending Forces)            ***
        ' *** Relative to the Minor Principal Axis (zwc)                                ***
        ' --------------------------------------------------------------------------------

        Dim q1_zz, q2_zz As Double
        Dim x1_zz, x2_zz, x_zz As Double
        Dim L As Double = MyMember.Length
        Dim RVL_zz, RVR_zz, RML_zz As Double
        Dim iLoads_zz, iPnt_zz As Integer

        ReDim VEd_zz(0 To xSections.Count - 1, 0 To 1)
        ReDim MEd_zz(0 To xSections.Count - 1)

        ' Initialisation of Reactions
        Total_RVL_zz = 0
        Total_RVR_zz = 0
        Total_RML_zz = 0

        ' --------------------------------------------------------------------------------
        ' *** bending about (Hyz) axis - RML corresponds to the reaction moment at Left ***
        ' --------------------------------------------------------------------------------

        ' Definition of Reactions 
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Equilibrium Equations
            '
            ' RVL + RVR = No loads
            ' RML + RMR + [ Moment, Distributed, Concentrated loads ] = 0
            ' RMR = 0
            '
            RVL_zz = (Me.EndMoments_zz(0) + Me.EndMoments_zz(1)) / L
            RVR_zz = -RVL_zz
            Total_RVL_zz += RVL_zz
            Total_RVR_zz += RVR_zz

        Else

            ' As for the major axis, a cantilever ignores EndMoments_zz(0).
            RML_zz = -Me.EndMoments_zz(1)
            RVL_zz = 0
            Total_RML_zz += RML_zz
            Total_RVL_zz += RVL_zz

        End If

        ' Effect of end moments
        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side
        For iPnt_zz = 0 To xSections.Count - 1

            x_zz = xSections.Item(iPnt_zz)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                VEd_zz(iPnt_zz, 0) = RVL_zz
                VEd_zz(iPnt_zz, 1) = RVL_zz
                MEd_zz(iPnt_zz) = RVL_zz * x_zz - EndMoments_zz(0)
            Else

                Me.VEd_zz(iPnt_zz, 0) = 0
                Me.VEd_zz(iPnt_zz, 1) = 0
                Me.MEd_zz(iPnt_zz) = EndMoments_zz(1)

            End If

        Next iPnt_zz

        ' Reactions due to distributed loads
        ' Shear and Moment diagrams
        For iLoads_zz = 0 To Me.DistributedLoads_zz.Count - 1

            q1_zz = DistributedLoads_zz.Item(iLoads_zz).q1
            x1_zz = DistributedLoads_zz.Item(iLoads_zz).x1

            q2_zz = DistributedLoads_zz.Item(iLoads_zz).q2
            x2_zz = DistributedLoads_zz.Item(iLoads_zz).x2

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

                RVL_zz = (q1_zz * (1 - (x1_zz + x2_zz) / 2 / L) + (q2_zz - q1_zz) / 2 * (1 - (x1_zz + 2 * x2_zz) / 3 / L)) * (x2_zz - x1_zz)

                ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

                RVR_zz = (q1_zz * (x1_zz + x2_zz) / 2 / L + (q2_zz - q1_zz) * (x1_zz + 2 * x2_zz) / 6 / L) * (x2_zz - x1_zz)

                Total_RVL_zz += RVL_zz
                Total_RVR_zz += RVR_zz

            Else

                ' Left Moment Reaction : RML = - int{Zero to L} [q(x) * x dx]

                RML_zz = -(q1_zz * (x1_zz + x2_zz) + (q2_zz - q1_zz) * (x1_zz + 2 * x2_zz) / 3) * (x2_zz - x1_zz) / 2

                RVL_zz = (q1_zz + q2_zz) * (x2_zz - x1_zz) / 2

                Total_RML_zz += RML_zz
                Total_RVL_zz += RVL_zz

            End If

            ' Shear and Moment diagrams
            ' Loop for each defined section - BMD for both hand side
            For iPnt_zz = 0 To Me.xSections.Count - 1

                x_zz = Me.xSections.Item(iPnt_zz)

                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    If x_zz <= x1_zz Then
                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += RVL_zz
                        MEd_zz(iPnt_zz) += RVL_zz * x_zz
                    ElseIf x1_zz < x_zz And x_zz < x2_zz Then
                        VEd_zz(iPnt_zz, 0) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                        VEd_zz(iPnt_zz, 1) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                        MEd_zz(iPnt_zz) += (RVL_zz * x_zz - (3 * q1_zz + (q2_zz - q1_zz) * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz) ^ 2 / 6)
                    ElseIf x_zz >= x2_zz Then
                        VEd_zz(iPnt_zz, 0) += -RVR_zz
                        VEd_zz(iPnt_zz, 1) += -RVR_zz
                        MEd_zz(iPnt_zz) += RVR_zz * (L - x_zz)
                    End If

                Else

                    If x_zz <= x1_zz Then
                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += RVL_zz
                        MEd_zz(iPnt_zz) += (RML_zz + RVL_zz * x_zz)
                    ElseIf x1_zz < x_zz And x_zz < x2_zz Then
                        VEd_zz(iPnt_zz, 0) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                        VEd_zz(iPnt_zz, 1) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                        MEd_zz(iPnt_zz) += (RML_zz + RVL_zz * x_zz - (3 * q1_zz + (q2_zz - q1_zz) * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz) ^ 2 / 6)
                    ElseIf x_zz >= x2_zz Then
                        VEd_zz(iPnt_zz, 0) += 0
                        VEd_zz(iPnt_zz, 1) += 0
                        MEd_zz(iPnt_zz) += 0
                    End If

                End If

            Next iPnt_zz

        Next iLoads_zz

        ' Reactions due to Uniform loads (surface + uniform loads)
        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side

        x1_zz = 0
        q1_zz = Me.UniformLoad_zz(MyMember)
        x2_zz = L
        q2_zz = q1_zz
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

            RVL_zz = (q1_zz * (1 - (x1_zz + x2_zz) / 2 / L) + (q2_zz - q1_zz) / 2 * (1 - (x1_zz + 2 * x2_zz) / 3 / L)) * (x2_zz - x1_zz)

            ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

            RVR_zz = (q1_zz * (x1_zz + x2_zz) / 2 / L + (q2_zz - q1_zz) * (x1_zz + 2 * x2_zz) / 6 / L) * (x2_zz - x1_zz)

            Total_RVL_zz += RVL_zz
            Total_RVR_zz += RVR_zz

        Else

            ' Left Moment Reaction : RML = - int{Zero to L} [q(x) * x dx]

            RML_zz = -(q1_zz * (x1_zz + x2_zz) + (q2_zz - q1_zz) * (x1_zz + 2 * x2_zz) / 3) * (x2_zz - x1_zz) / 2

            RVL_zz = (q1_zz + q2_zz) * (x2_zz - x1_zz) / 2

            Total_RML_zz += RML_zz
            Total_RVL_zz += RVL_zz

        End If

        ' Shear and Moment diagrams
        ' Loop for each defined section - BMD for both hand side
        For iPnt_zz = 0 To xSections.Count - 1

            x_zz = xSections.Item(iPnt_zz)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                VEd_zz(iPnt_zz, 0) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                VEd_zz(iPnt_zz, 1) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                MEd_zz(iPnt_zz) += (RVL_zz * x_zz - (3 * q1_zz + (q2_zz - q1_zz) * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz) ^ 2 / 6)

            Else

                VEd_zz(iPnt_zz, 0) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                VEd_zz(iPnt_zz, 1) += (RVL_zz - (q1_zz + (q2_zz - q1_zz) / 2 * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz))
                MEd_zz(iPnt_zz) += (RML_zz + RVL_zz * x_zz - (3 * q1_zz + (q2_zz - q1_zz) * (x_zz - x1_zz) / (x2_zz - x1_zz)) * (x_zz - x1_zz) ^ 2 / 6)

            End If

        Next iPnt_zz 'Next section to be defined

        ' Reactions due to concentrated loads
        ' Shear and Moment diagrams
        For iLoads_zz = 0 To Me.ConcentratedLoads_zz.Count - 1

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Left vertical reaction

                RVL_zz = ConcentratedLoads_zz.Item(iLoads_zz).F * (L - ConcentratedLoads_zz.Item(iLoads_zz).x) / L

                ' Right vertical reaction

                RVR_zz = ConcentratedLoads_zz.Item(iLoads_zz).F * ConcentratedLoads_zz.Item(iLoads_zz).x / L

                Total_RVL_zz += RVL_zz
                Total_RVR_zz += RVR_zz

            Else

                ' Left Moment Reaction

                RML_zz = -ConcentratedLoads_zz.Item(iLoads_zz).F * ConcentratedLoads_zz.Item(iLoads_zz).x

                RVL_zz = ConcentratedLoads_zz.Item(iLoads_zz).F

                Total_RML_zz += RML_zz
                Total_RVL_zz += RVL_zz

            End If

            ' Shear and Moment diagrams
            ' Loop for each defined section - BMD for both hand side
            For iPnt_zz = 0 To xSections.Count - 1

                x_zz = xSections.Item(iPnt_zz)

                '
                ' SIMPLY-SUPPORTED
                '
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    If xSections.Item(iPnt_zz) < ConcentratedLoads_zz.Item(iLoads_zz).x Then

                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += RVL_zz
                        MEd_zz(iPnt_zz) += RVL_zz * x_zz

                    ElseIf x_zz = ConcentratedLoads_zz.Item(iLoads_zz).x Then

                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += (RVL_zz - ConcentratedLoads_zz.Item(iLoads_zz).F)
                        MEd_zz(iPnt_zz) += RVL_zz * x_zz

                    Else

                        VEd_zz(iPnt_zz, 0) += (RVL_zz - ConcentratedLoads_zz.Item(iLoads_zz).F)
                        VEd_zz(iPnt_zz, 1) += (RVL_zz - ConcentratedLoads_zz.Item(iLoads_zz).F)
                        MEd_zz(iPnt_zz) += RVR_zz * (L - x_zz)

                    End If

                    ' FREE
                Else

                    If xSections.Item(iPnt_zz) < ConcentratedLoads_zz.Item(iLoads_zz).x Then

                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += RVL_zz
                        MEd_zz(iPnt_zz) += (RML_zz + RVL_zz * x_zz)

                    ElseIf xSections.Item(iPnt_zz) = ConcentratedLoads_zz.Item(iLoads_zz).x Then

                        VEd_zz(iPnt_zz, 0) += RVL_zz
                        VEd_zz(iPnt_zz, 1) += 0
                        MEd_zz(iPnt_zz) += 0

                    Else

                        VEd_zz(iPnt_zz, 0) += 0
                        VEd_zz(iPnt_zz, 1) += 0
                        MEd_zz(iPnt_zz) += 0

                    End If

                End If

            Next iPnt_zz 'Next section to be defined

        Next iLoads_zz ' Next concentrated load.

        ' End Values
        VEd_zz(0, 0) = 0
        VEd_zz(xSections.Count - 1, 1) = 0

        ' Max & Min Values
        Mmax_zz = MEd_zz(0)
        xMmax_zz = xSections.Item(0)
        Mmin_zz = MEd_zz(0)
        xMmin_zz = xSections.Item(0)

        For iPnt_zz = 1 To xSections.Count - 1

            If Mmax_zz < MEd_zz(iPnt_zz) Then
                Mmax_zz = MEd_zz(iPnt_zz)
                xMmax_zz = xSections.Item(iPnt_zz)
            End If
            If Mmin_zz > MEd_zz(iPnt_zz) Then
                Mmin_zz = MEd_zz(iPnt_zz)
                xMmin_zz = xSections.Item(iPnt_zz)
            End If

        Next iPnt_zz

        Vmax_zz = Math.Max(VEd_zz(0, 0), VEd_zz(0, 1))
        xVmax_zz = xSections.Item(0)
        Vmin_zz = Math.Min(VEd_zz(0, 0), VEd_zz(0, 1))
        xVmin_zz = xSections.Item(0)

        For iPnt_zz = 1 To xSections.Count - 1

            If Vmax_zz < VEd_zz(iPnt_zz, 0) Then
                Vmax_zz = VEd_zz(iPnt_zz, 0)
                xVmax_zz = xSections.Item(iPnt_zz)
            End If
            If Vmax_zz < VEd_zz(iPnt_zz, 1) Then
                Vmax_zz = VEd_zz(iPnt_zz, 1)
                xVmax_zz = xSections.Item(iPnt_zz)
            End If
            If Vmin_zz > VEd_zz(iPnt_zz, 0) Then
                Vmin_zz = VEd_zz(iPnt_zz, 0)
                xVmin_zz = xSections.Item(iPnt_zz)
            End If
            If Vmin_zz > VEd_zz(iPnt_zz, 1) Then
                Vmin_zz = VEd_zz(iPnt_zz, 1)
                xVmin_zz = xSections.Item(iPnt_zz)
            End If

        Next iPnt_zz

    End Sub

    ''' <summary>
    ''' Returns EI times the deflection (w) and the slope (dw) at x from the load alone, as a
    ''' polynomial that is zero, with zero slope, at x = 0. The caller adds Fct_Moment1 * x + c2 for
    ''' its boundary conditions and divides by EI. dw is the term-by-term derivative of w, so edit
    ''' both together.
    ''' </summary>
    Private Sub wDistributed(ByVal MyMember As cls_Member, ByVal q1 As Double, ByVal x1 As Double, ByVal q2 As Double, ByVal x2 As Double, ByVal x As Double, ByRef w As Double, ByRef dw As Double)
        ' --------------------------------------------------------------------------------
        ' *** Deflection due to a Distributed Load on the interval 0 to x              ***
        ' --------------------------------------------------------------------------------
        ' 
        ' w is the deflection at x  due to a distributed load starting from 0 on segment by x
        '
        Dim a As Double ' x dependance (unknown)
        Dim b As Double ' constant dependance (unknown)
        Dim c As Double ' linear q dependance

        ' Analytical Equations for one load-case is:
        '    q(x) = q1 + (q2 - q1)/(x2 - x1) * (x - x1)
        '
        ' (dw/dx)   = 2* a*x + b + int{zero to L} int{zero to x2} [RML - RVL x - q(x)/EI]
        ' (dw/dx)x2 = 0
        ' w         =   a*x^2 + b*x + c
        ' (dw/dx)x1 = 0

        ' Inclinaison Equation parameters
        '
        Dim c0 As Double
        Dim c2 As Double
        Dim RVL As Double

        ' This is the load gradient along the span. For q1 = 2, q2 = 8, x1 = 1 and x2 = 4, c = 2.
        c = (q2 - q1) / (x2 - x1)
        a = -c * x1 + q1 + 2 * q2
        ' b holds the span length here. The simply supported reaction divides by it, so the length
        ' must not be zero.
        b = MyMember.Length

        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Simply-supported

            RVL = (q1 * (1 - (x1 + x2) / 2 / b) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / b)) * (x2 - x1)
            c0 = ((q1 * (x1 + x2) / 2 / b + (q2 - q1) * (x1 + 2 * x2) / 6 / b) * (x2 - x1))

            w = c * x ^ 5 / 120 + (q1 - c * x1) * x ^ 4 / 24 + (c * x1 ^ 2 / 2 - RVL - x1 * q1) * x ^ 3 / 6 + (q1 / 2 - c * x1 / 6) * x1 ^ 2 * x ^ 2 / 2
            dw = c * 5 * x ^ 4 / 120 + (q1 - c * x1) * 4 * x ^ 3 / 24 + (c * x1 ^ 2 / 2 - RVL - x1 * q1) * 3 * x ^ 2 / 6 + (q1 / 2 - c * x1 / 6) * x1 ^ 2 * 2 * x / 2

        Else

            ' Free - Moment at left hand side

            c0 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            c2 = (q1 + q2) * (x2 - x1) / 2

            ' c0 is the clamping moment and c2 the total load, the same values Deflections passes
            ' as Fct_Moment0 and Fct_Shear.
            w = c * x ^ 5 / 120 + (q1 - c * x1) * x ^ 4 / 24 + (c * x1 ^ 2 / 2 - c2 - x1 * q1) * x ^ 3 / 6 + ((q1 / 2 - c * x1 / 6) * x1 ^ 2 - c0) * x ^ 2 / 2
            dw = c * 5 * x ^ 4 / 120 + (q1 - c * x1) * 4 * x ^ 3 / 24 + (c * x1 ^ 2 / 2 - c2 - x1 * q1) * 3 * x ^ 2 / 6 + ((q1 / 2 - c * x1 / 6) * x1 ^ 2 - c0) * 2 * x / 2

        End If


    End Sub

    ''' <summary>
    ''' Sums the deflection of each load by superposition. EI must be non-zero and in units
    ''' consistent with the loads and the length. A positive F gives a positive w.
    ''' </summary>
    Public Sub Deflections(ByVal MyMember As cls_Member, ByVal EI As Double)
        ' --------------------------------------------------------------------------------
        ' *** Deflection of the member due to all applied Actions                      ***
        ' --------------------------------------------------------------------------------
        Dim c0, c1, c2, c3, c4 As Double ' constants of integration
        Dim Fct_Moment0, Fct_Moment1, Fct_Shear As Double ' Resultant internal actions
        Dim wq, dwq, wq2, dwq2 As Double ' deflection and slope from the distributed load
        Dim q1, q2 As Double
        Dim x1, x2, x As Double
        Dim L As Double = MyMember.Length
        Dim iLoads, iPnt As Integer

        ' ReDim clears w. The end-moment loop then assigns each value, and later loops add to it,
        ' so that loop must stay first.
        ReDim w(0 To xSections.Count - 1)

        ' Analytical Equations for one load-case is:
        '    q(x) = q1 + (q2 - q1)/(x2 - x1) * (x - x1)

        ' Effect of End Moments
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            Fct_Shear = (EndMoments(0) + EndMoments(1)) / L
            Fct_Moment0 = -Fct_Shear

        Else

            Fct_Moment0 = -Me.EndMoments(1)
            Fct_Shear = 0

        End If

        ' Parts of deflection due to end moments
        For iPnt = 0 To xSections.Count - 1

            x = xSections.Item(iPnt)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' This is zero at x = 0 and x = L, the two supports.
                w(iPnt) = -(Fct_Shear * (x + L) / 3 - Me.EndMoments(0)) * (x - L) * x / 2 / EI

            Else

                ' Clamped at x = 0, so deflection and slope vanish there.
                w(iPnt) = -Me.EndMoments(1) * x ^ 2 / 2 / EI

            End If


        Next iPnt ' Next section to be defined

        ' For each distributed defined loads 
        '
        For iLoads = 0 To DistributedLoads.Count - 1

            ' Analytical Equations for one load-case is:
            '    q(x) = q1 + (q2 - q1)/(x2 - x1) * (x - x1)

            q1 = DistributedLoads.Item(iLoads).q1
            x1 = DistributedLoads.Item(iLoads).x1

            q2 = DistributedLoads.Item(iLoads).q2
            x2 = DistributedLoads.Item(iLoads).x2

            ' Calculation of the constants of integration
            '
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Global Equilibrium
                '
                Fct_Shear = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                ' Here Fct_Moment0 holds the right reaction, not a moment. The right-part
                ' deflection below is written with it, measured from the right support.
                Fct_Moment0 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

            Else

                ' Global Equilibrium
                '
                Fct_Moment0 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                Fct_Shear = (q1 + q2) * (x2 - x1) / 2

            End If

            ' A load lying wholly before x = 0 adds nothing. On a simply supported beam, a load
            ' starting beyond L also adds nothing. On a cantilever a load past L is still taken.
            If x2 >= 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or x1 <= MyMember.Length) Then

                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    ' Deflection and slope at both ends of the load
                    wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, wq2, dwq2)

                    ' Constants of integration of the left, loaded and right parts
                    c0 = 0
                    ' These constants match the three parts of the elastic line: c2 gives equal
                    ' deflection at x1, c4 equal deflection at x2, c3 zero deflection at the right
                    ' support, Fct_Moment1 equal slope at x2, and c1 equal slope at x1. Each line
                    ' uses a value from the line before, so their order cannot change. The c0 = 0
                    ' above keeps the left support at zero deflection.
                    c2 = Fct_Shear * x1 ^ 3 / 3 + dwq * x1 - wq
                    c4 = wq2 + c2 - (-Fct_Moment0 * x2 ^ 3 / 3 + Fct_Moment0 * L * x2 ^ 2 / 2 + dwq2 * x2)
                    ' This comes from w(L) = 0 on the right part: Fct_Moment0 * L^3 / 6 -
                    ' Fct_Moment0 * L^3 / 2 + c3 * L + c4 = 0.
                    c3 = -(-Fct_Moment0 * L ^ 3 / 3 + c4) / L
                    Fct_Moment1 = c3 - (dwq2 - Fct_Moment0 * x2 ^ 2 / 2 + Fct_Moment0 * L * x2)
                    c1 = dwq + Fct_Moment1 + Fct_Shear * x1 ^ 2 / 2

                Else

                    ' Free

                    wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)

                    ' Constants of integration of the loaded part
                    Fct_Moment1 = (-Fct_Shear * x1 ^ 2 - Fct_Moment0 * 2 * x1) / 2 - dwq
                    c2 = (-Fct_Shear * x1 ^ 3 / 3 - Fct_Moment0 * x1 ^ 2) / 2 - (wq + Fct_Moment1 * x1)

                    ' Constants of integration of the right part
                    wDistributed(MyMember, q1, x1, q2, x2, x2, wq, dwq)
                    ' Past x2 towards the free end there is no load and no moment, so the elastic
                    ' line is straight. c3 is the slope at x2, and c4 keeps the deflection
                    ' continuous there.
                    c3 = dwq + Fct_Moment1
                    c4 = wq + Fct_Moment1 * x2 + c2 - c3 * x2

                End If


                For iPnt = 0 To xSections.Count - 1

                    x = xSections.Item(iPnt)

                    ' wDistributed divides by x2 - x1, so a load spanning 0.0001 or less gives
                    ' constants that are not finite. This test keeps them out of w.
                    If Math.Abs(x1 - x2) > 0.0001 Then

                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                            If x <= x1 Then

                                ' Only the left reaction acts on the left part, and c1 / EI is its
                                ' slope at x = 0.
                                w(iPnt) += (-Fct_Shear * x ^ 3 / 6 + c1 * x + c0) / EI

                            ElseIf x1 < x And x < x2 Then

                                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)
                                w(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                            ElseIf x >= x2 Then

                                w(iPnt) += (Fct_Moment0 * x ^ 3 / 6 - Fct_Moment0 * L * x ^ 2 / 2 + c3 * x + c4) / EI

                            End If

                        Else

                            If x <= x1 Then

                                ' Before the load, a cantilever bends under the clamp shear and
                                ' moment only.
                                w(iPnt) += (-Fct_Shear * x ^ 3 / 3 - Fct_Moment0 * x ^ 2) / 2 / EI

                            ElseIf x1 < x And x < x2 Then

                                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)
                                w(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                            ElseIf x >= x2 Then

                                w(iPnt) += (c3 * x + c4) / EI

                            End If

                        End If

                    End If

                Next iPnt ' Next section to be defined

            End If

        Next iLoads ' Next distributed load

        ' Deflections due to Uniform loads (surface + uniform loads)

        x1 = 0

        ' Uniform Load
        q1 = Me.UniformLoad(MyMember)

        x2 = L

        ' Uniform Load
        q2 = q1

        ' With x1 = 0 and x2 = L the loaded part covers the whole span, so only c2 and Fct_Moment1
        ' are used. wDistributed is zero at x = 0, which makes c2 equal 0 and keeps w(0) at 0.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

            Fct_Shear = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)

            ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

            Fct_Moment0 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

            wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)
            wDistributed(MyMember, q1, x1, q2, x2, x2, wq2, dwq2)

            ' c3 and c4 are kept here only to derive Fct_Moment1, which brings w back to 0 at x =
            ' L.
            c2 = Fct_Shear * x1 ^ 3 / 3 + dwq * x1 - wq
            c4 = wq2 + c2 - (-Fct_Moment0 * x2 ^ 3 / 3 + Fct_Moment0 * L * x2 ^ 2 / 2 + dwq2 * x2)
            c3 = -(-Fct_Moment0 * L ^ 3 / 3 + c4) / L
            Fct_Moment1 = c3 - (dwq2 - Fct_Moment0 * x2 ^ 2 / 2 + Fct_Moment0 * L * x2)

        Else

            ' Free

            Fct_Moment0 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            Fct_Shear = (q1 + q2) * (x2 - x1) / 2

            wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)

            Fct_Moment1 = (Fct_Shear * x1 ^ 2 - Fct_Moment0 * 2 * x1) / 2 - dwq
            c2 = (Fct_Shear * x1 ^ 3 / 3 - Fct_Moment0 * x1 ^ 2) / 2 - (wq + Fct_Moment1 * x1)

        End If

        ' Loop for each defined section
        For iPnt = 0 To xSections.Count - 1

            x = xSections.Item(iPnt)

            If Math.Abs(x1 - x2) > 0.0001 Then

                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)

                ' Both supports use the same expression; only Fct_Moment1 and c2 differ.
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    w(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                Else

                    w(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                End If

            End If

        Next iPnt ' Next section to be defined

        ' Deflections due to concentrated loads
        For iLoads = 0 To ConcentratedLoads.Count - 1

            ' Analytical Equations for one load-case is:
            '    q(x) = q^ * dirac(x - xP1)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Simply-supported

                Fct_Shear = ConcentratedLoads.Item(iLoads).F * (L - ConcentratedLoads.Item(iLoads).x) / L
                Fct_Moment0 = ConcentratedLoads.Item(iLoads).F * ConcentratedLoads.Item(iLoads).x / L

            Else

                ' Free

                Fct_Moment0 = -ConcentratedLoads.Item(iLoads).F * ConcentratedLoads.Item(iLoads).x
                Fct_Shear = ConcentratedLoads.Item(iLoads).F

            End If

            ' A load at x = 0, or at x = L on a simply supported beam, sits on a support and adds
            ' no deflection.
            If ConcentratedLoads.Item(iLoads).x > 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or ConcentratedLoads.Item(iLoads).x < MyMember.Length) Then

                For iPnt = 0 To xSections.Count - 1

                    x = xSections.Item(iPnt)

                    '
                    ' SIMPLY-SUPPORTED
                    '
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                        ' Deflexion
                        If x <= ConcentratedLoads.Item(iLoads).x Then

                            ' This is F * b * x * (L^2 - b^2 - x^2) / (6 * EI * L) with b = L - a.
                            ' F = 10 at a = 2 on L = 5 gives 24 / EI under the load.
                            w(iPnt) += ConcentratedLoads.Item(iLoads).F * (L ^ 2 - (L - ConcentratedLoads.Item(iLoads).x) ^ 2 - x ^ 2) * (L - ConcentratedLoads.Item(iLoads).x) * x / 6 / EI / L

                        Else

                            w(iPnt) += ConcentratedLoads.Item(iLoads).F * (L ^ 2 - (L - x) ^ 2 - ConcentratedLoads.Item(iLoads).x ^ 2) * (L - x) * ConcentratedLoads.Item(iLoads).x / 6 / EI / L

                        End If

                        ' FREE
                    Else

                        ' Deflection
                        If x <= ConcentratedLoads.Item(iLoads).x Then

                            ' This is F * x^2 * (3a - x) / (6 * EI), and beyond the load a
                            ' straight line. F = 10 at a = 4 gives 640 / (3 * EI), about 213.3 /
                            ' EI, at the load.
                            w(iPnt) += ConcentratedLoads.Item(iLoads).F * (3 * ConcentratedLoads.Item(iLoads).x - x) * x ^ 2 / 6 / EI

                        Else

                            w(iPnt) += ConcentratedLoads.Item(iLoads).F * (3 * x - ConcentratedLoads.Item(iLoads).x) * ConcentratedLoads.Item(iLoads).x ^ 2 / 6 / EI

                        End If

                    End If

                Next iPnt ' Next section to be defined

            End If

        Next iLoads ' Next concentrated load.

        ' Max & Min Values
        Wmax = w(0)
        ' xWmax starts at 0, matching xSections(0) as SectionsDefinition sets it.
        xWmax = 0
        Wmin = w(0)
        xWmin = 0

        For iPnt = 1 To Me.xSections.Count - 1

            If w(iPnt) > Wmax Then
                Wmax = w(iPnt)
                xWmax = xSections.Item(iPnt)
            End If
            If w(iPnt) < Wmin Then
                Wmin = w(iPnt)
                xWmin = xSections.Item(iPnt)
            End If

        Next iPnt
    End Sub

    ''' <summary>
    ''' This repeats the steps of Deflections for the minor axis, with the _zz loads. Keep the two
    ''' methods in step when editing.
    ''' </summary>
    Public Sub Deflections_zz(ByVal MyMember As cls_Member, ByVal EI As Double)
        ' --------------------------------------------------------------------------------
        ' *** Deflection of the member due to all applied Actions                      ***
        ' *** Member subjected to a bending about weak axis on zwc axis               ***
        ' --------------------------------------------------------------------------------
        Dim c0, c1, c2, c3, c4 As Double ' constants of integration
        Dim Fct_Moment0, Fct_Moment1, Fct_Shear As Double ' Resultant internal actions
        Dim wq, dwq, wq2, dwq2 As Double ' deflection and slope from the distributed load
        Dim q1, q2 As Double
        Dim x1, x2, x As Double
        Dim L As Double = MyMember.Length
        Dim iLoads, iPnt As Integer

        ReDim w_zz(0 To xSections.Count - 1)

        ' Analytical Equations for one load-case is:
        '    q(x) = q1 + (q2 - q1)/(x2 - x1) * (x - x1)

        ' Effect of End Moments
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            Fct_Shear = (EndMoments_zz(0) + EndMoments_zz(1)) / L
            Fct_Moment0 = -Fct_Shear

        Else

            Fct_Moment0 = -Me.EndMoments_zz(1)
            Fct_Shear = 0

        End If

        ' Parts of deflection due to end moments
        For iPnt = 0 To xSections.Count - 1

            x = xSections.Item(iPnt)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                w_zz(iPnt) = -(Fct_Shear * (x + L) / 3 - Me.EndMoments_zz(0)) * (x - L) * x / 2 / EI

            Else

                w_zz(iPnt) = -Me.EndMoments_zz(1) * x ^ 2 / 2 / EI

            End If


        Next iPnt ' Next section to be defined

        ' For each distributed defined loads 
        '
        For iLoads = 0 To DistributedLoads_zz.Count - 1

            ' Analytical Equations for one load-case is:
            '    q(x) = q1 + (q2 - q1)/(x2 - x1) * (x - x1)

            q1 = DistributedLoads_zz.Item(iLoads).q1
            x1 = DistributedLoads_zz.Item(iLoads).x1

            q2 = DistributedLoads_zz.Item(iLoads).q2
            x2 = DistributedLoads_zz.Item(iLoads).x2

            ' Calculation of the constants of integration
            '
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Global Equilibrium
                '
                Fct_Shear = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                Fct_Moment0 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

            Else

                ' Global Equilibrium
                '
                Fct_Moment0 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                Fct_Shear = (q1 + q2) * (x2 - x1) / 2

            End If

            If x2 >= 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or x1 <= MyMember.Length) Then

                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    ' Deflection and slope at both ends of the load
                    wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, wq2, dwq2)

                    ' Constants of integration of the left, loaded and right parts
                    c0 = 0
                    ' The matching and its order are the same as in Deflections: deflection and
                    ' slope are continuous at x1 and x2, and w is zero at both supports.
                    c2 = Fct_Shear * x1 ^ 3 / 3 + dwq * x1 - wq
                    c4 = wq2 + c2 - (-Fct_Moment0 * x2 ^ 3 / 3 + Fct_Moment0 * L * x2 ^ 2 / 2 + dwq2 * x2)
                    c3 = -(-Fct_Moment0 * L ^ 3 / 3 + c4) / L
                    Fct_Moment1 = c3 - (dwq2 - Fct_Moment0 * x2 ^ 2 / 2 + Fct_Moment0 * L * x2)
                    c1 = dwq + Fct_Moment1 + Fct_Shear * x1 ^ 2 / 2

                Else

                    ' Free

                    wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)

                    ' Constants of integration of the loaded part
                    Fct_Moment1 = (-Fct_Shear * x1 ^ 2 - Fct_Moment0 * 2 * x1) / 2 - dwq
                    c2 = (-Fct_Shear * x1 ^ 3 / 3 - Fct_Moment0 * x1 ^ 2) / 2 - (wq + Fct_Moment1 * x1)

                    ' Constants of integration of the right part
                    wDistributed(MyMember, q1, x1, q2, x2, x2, wq, dwq)
                    c3 = dwq + Fct_Moment1
                    c4 = wq + Fct_Moment1 * x2 + c2 - c3 * x2

                End If


                For iPnt = 0 To xSections.Count - 1

                    x = xSections.Item(iPnt)

                    If Math.Abs(x1 - x2) > 0.0001 Then

                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                            If x <= x1 Then

                                w_zz(iPnt) += (-Fct_Shear * x ^ 3 / 6 + c1 * x + c0) / EI

                            ElseIf x1 < x And x < x2 Then

                                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)
                                w_zz(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                            ElseIf x >= x2 Then

                                w_zz(iPnt) += (Fct_Moment0 * x ^ 3 / 6 - Fct_Moment0 * L * x ^ 2 / 2 + c3 * x + c4) / EI

                            End If

                        Else

                            If x <= x1 Then

                                w_zz(iPnt) += (-Fct_Shear * x ^ 3 / 3 - Fct_Moment0 * x ^ 2) / 2 / EI

                            ElseIf x1 < x And x < x2 Then

                                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)
                                w_zz(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                            ElseIf x >= x2 Then

                                w_zz(iPnt) += (c3 * x + c4) / EI

                            End If

                        End If

                    End If

                Next iPnt ' Next section to be defined

            End If

        Next iLoads ' Next distributed load

        ' Deflections due to Uniform loads (surface + uniform loads)

        x1 = 0

        ' Uniform Load
        q1 = Me.UniformLoad_zz(MyMember)

        x2 = L

        ' Uniform Load
        q2 = q1

        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

            ' Left vertical reaction  : RVL = int{Zero to L} [q(x) * (L - x) dx] / L

            Fct_Shear = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)

            ' Right vertical reaction : RVR = int{Zero to L} [q(x) * x dx] / L

            Fct_Moment0 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)

            wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)
            wDistributed(MyMember, q1, x1, q2, x2, x2, wq2, dwq2)

            c2 = Fct_Shear * x1 ^ 3 / 3 + dwq * x1 - wq
            c4 = wq2 + c2 - (-Fct_Moment0 * x2 ^ 3 / 3 + Fct_Moment0 * L * x2 ^ 2 / 2 + dwq2 * x2)
            c3 = -(-Fct_Moment0 * L ^ 3 / 3 + c4) / L
            Fct_Moment1 = c3 - (dwq2 - Fct_Moment0 * x2 ^ 2 / 2 + Fct_Moment0 * L * x2)

        Else

            ' Free

            Fct_Moment0 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            Fct_Shear = (q1 + q2) * (x2 - x1) / 2

            wDistributed(MyMember, q1, x1, q2, x2, x1, wq, dwq)

            Fct_Moment1 = (Fct_Shear * x1 ^ 2 - Fct_Moment0 * 2 * x1) / 2 - dwq
            c2 = (Fct_Shear * x1 ^ 3 / 3 - Fct_Moment0 * x1 ^ 2) / 2 - (wq + Fct_Moment1 * x1)

        End If

        ' Loop for each defined section
        For iPnt = 0 To xSections.Count - 1

            x = xSections.Item(iPnt)

            If Math.Abs(x1 - x2) > 0.0001 Then

                wDistributed(MyMember, q1, x1, q2, x2, x, wq, dwq)

                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                    w_zz(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                Else

                    w_zz(iPnt) += (wq + Fct_Moment1 * x + c2) / EI

                End If

            End If

        Next iPnt ' Next section to be defined

        ' Deflections due to concentrated loads
        For iLoads = 0 To ConcentratedLoads_zz.Count - 1

            ' Analytical Equations for one load-case is:
            '    q(x) = q^ * dirac(x - xP1)

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                ' Simply-supported

                Fct_Shear = ConcentratedLoads_zz.Item(iLoads).F * (L - ConcentratedLoads_zz.Item(iLoads).x) / L
                Fct_Moment0 = ConcentratedLoads_zz.Item(iLoads).F * ConcentratedLoads_zz.Item(iLoads).x / L

            Else

                ' Free

                Fct_Moment0 = -ConcentratedLoads_zz.Item(iLoads).F * ConcentratedLoads_zz.Item(iLoads).x
                Fct_Shear = ConcentratedLoads_zz.Item(iLoads).F

            End If

            If ConcentratedLoads_zz.Item(iLoads).x > 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or ConcentratedLoads_zz.Item(iLoads).x < MyMember.Length) Then

                For iPnt = 0 To xSections.Count - 1

                    x = xSections.Item(iPnt)

                    '
                    ' SIMPLY-SUPPORTED
                    '
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then

                        ' Deflection
                        If x <= ConcentratedLoads_zz.Item(iLoads).x Then

                            w_zz(iPnt) += ConcentratedLoads_zz.Item(iLoads).F * (L ^ 2 - (L - ConcentratedLoads_zz.Item(iLoads).x) ^ 2 - x ^ 2) * (L - ConcentratedLoads_zz.Item(iLoads).x) * x / 6 / EI / L

                        Else

                            w_zz(iPnt) += ConcentratedLoads_zz.Item(iLoads).F * (L ^ 2 - (L - x) ^ 2 - ConcentratedLoads_zz.Item(iLoads).x ^ 2) * (L - x) * ConcentratedLoads_zz.Item(iLoads).x / 6 / EI / L

                        End If

                        ' FREE
                    Else

                        ' Deflection
                        If x <= ConcentratedLoads_zz.Item(iLoads).x Then

                            w_zz(iPnt) += ConcentratedLoads_zz.Item(iLoads).F * (3 * ConcentratedLoads_zz.Item(iLoads).x - x) * x ^ 2 / 6 / EI

                        Else

                            w_zz(iPnt) += ConcentratedLoads_zz.Item(iLoads).F * (3 * x - ConcentratedLoads_zz.Item(iLoads).x) * ConcentratedLoads_zz.Item(iLoads).x ^ 2 / 6 / EI

                        End If

                    End If

                Next iPnt ' Next section to be defined

            End If

        Next iLoads ' Next concentrated load.

        ' Max & Min Values
        Wmax_zz = w_zz(0)
        xWmax_zz = 0
        Wmin_zz = w_zz(0)
        xWmin_zz = 0

        For iPnt = 1 To Me.xSections.Count - 1

            If w_zz(iPnt) > Wmax_zz Then
                Wmax_zz = w_zz(iPnt)
                xWmax_zz = xSections.Item(iPnt)
            End If
            If w_zz(iPnt) < Wmin_zz Then
                Wmin_zz = w_zz(iPnt)
                xWmin_zz = xSections.Item(iPnt)
            End If

        Next iPnt

    End Sub

    ''' <summary>
    ''' All-zero deflections count as Positive, since that branch is tested first.
    ''' </summary>
    Public Function DeflectionSign() As Enum_DeflectionSign

        ' All values positive
        If Wmax >= 0 And Wmin >= 0 Then

            Return Enum_DeflectionSign.Positive

            ' All values negative
        ElseIf Wmax <= 0 And Wmin <= 0 Then

            Return Enum_DeflectionSign.Negative

        Else

            Return Enum_DeflectionSign.All

        End If

    End Function

    ''' <summary>
    ''' All-zero deflections count as Positive here as well.
    ''' </summary>
    Public Function DeflectionSign_zz() As Enum_DeflectionSign

        ' All values positive
        If Wmax_zz >= 0 And Wmin_zz >= 0 Then

            Return Enum_DeflectionSign.Positive

            ' All values negative
        ElseIf Wmax_zz <= 0 And Wmin_zz <= 0 Then

            Return Enum_DeflectionSign.Negative

        Else

            Return Enum_DeflectionSign.All

        End If

    End Function

    Private Sub ChargesEqui2ndOrdre(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase)

        Dim L As Double = MyMember.Length
        Dim N As Double = Me.AxialForce
        Dim PsiI(0 To xSections.Count) As Double
        Dim Li As Double
        Dim iPnt As Integer

        ' Inclination of each segment
        For iPnt = 0 To xSections.Count - 1

            Li = xSections.Item(iPnt + 1) - xSections.Item(iPnt)
            PsiI(iPnt) = (w(iPnt + 1) - w(iPnt)) / Li

        Next iPnt

    End Sub

    ''' <summary>
    ''' Draws the axis once, then the moments and shears about the axis chosen by lMainBendingAxis.
    ''' dCarac is the plotted height of the largest absolute value.
    ''' </summary>
    Public Sub DrawDiagrams(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean, ByVal lShowMoment As Boolean, ByVal lMainBendingAxis As Boolean)

        ' Horizontal Axis
        If lShowShearForce Or lShowMoment Then

            Dim MyPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            MyPen.DashStyle = Drawing2D.DashStyle.DashDot

            Mod_GraphicalTools.AddLigne(MyGr, MyPen, xSections.Item(0), yRef, xSections.Item(xSections.Count - 1), yRef, MyParAff)

            MyPen.Dispose()

        End If

        ' MOMENT RELATIVE TO yw axis
        If lMainBendingAxis = True Then
            ShowDiagramMoment(MyGr, MyParAff, yRef, dCarac, lShowMoment)

            ShowDiagramShear(MyGr, MyParAff, yRef, dCarac, lShowShearForce)
        Else
            ShowDiagramMoment_zz(MyGr, MyParAff, yRef, dCarac, lShowMoment)

            ShowDiagramShear_zz(MyGr, MyParAff, yRef, dCarac, lShowShearForce)
        End If

    End Sub

    ''' <summary>
    ''' Always draws the minor-axis diagrams, as DrawDiagrams does with lMainBendingAxis = False.
    ''' </summary>
    Public Sub DrawDiagrams_zz(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean, ByVal lShowMoment As Boolean)

        ' Horizontal Axis
        If lShowShearForce Or lShowMoment Then

            Dim MyPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            MyPen.DashStyle = Drawing2D.DashStyle.DashDot

            Mod_GraphicalTools.AddLigne(MyGr, MyPen, xSections.Item(0), yRef, xSections.Item(xSections.Count - 1), yRef, MyParAff)

            MyPen.Dispose()

        End If

        ShowDiagramMoment_zz(MyGr, MyParAff, yRef, dCarac, lShowMoment)

        ShowDiagramShear_zz(MyGr, MyParAff, yRef, dCarac, lShowShearForce)

    End Sub

    ''' <summary>
    ''' Inserts xNew where it keeps the list ascending. Only values strictly between two existing
    ''' sections are taken, so duplicates and positions at or beyond either end are ignored. With 0,
    ''' 0.3, 0.6, xNew = 0.45 goes in at index 2.
    ''' </summary>
    Private Sub AddSectionIntoListSections(ByVal xNew As Double)

        Dim iPnt As Integer

        For iPnt = 1 To xSections.Count - 1
            ' If two section found
            If xSections.Item(iPnt - 1) < xNew And xNew < xSections.Item(iPnt) Then
                xSections.Insert(iPnt, xNew)
                ' Stop after one insert, so the new item is not compared again.
                Exit For
            End If
        Next iPnt
    End Sub

    Private Sub ShowDiagramMoment(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowMoment As Boolean)
        ' --------------------------------------------------------------------------------
        ' *** Show the Diagram for /zy section about the position of the element       ***
        ' --------------------------------------------------------------------------------
        Dim iPnt As Integer
        Dim RefMoment As Double

        Dim yRef1 As Double
        Dim yRef2 As Double

        ' MOMENT
        If lShowMoment Then

            ' The -1 keeps a finite scale when every moment is zero. The negative sign plots
            ' moments on the side of yRef opposite to shears of the same sign. Mmax = 40, Mmin =
            ' -10 and dCarac = 2 give RefMoment = -0.05, so 40 is drawn 2 units from yRef.
            RefMoment = -1

            ' Scale of the diagram
            If Math.Max(Math.Abs(Mmax), Math.Abs(Mmin)) > 0 Then
                RefMoment = -dCarac / Math.Max(Math.Abs(Mmax), Math.Abs(Mmin))
            End If

            Dim Pen_Moment As New Pen(Mod_Declarations.ColorDiagramMoment, 2)
            Dim Pen_Moment2 As New Pen(Mod_Declarations.ColorDiagramMoment)

            yRef1 = yRef
            yRef2 = yRef + RefMoment * MEd(0)

            ' END MOMENT (AT x = 0)
            If MEd(0) <> 0 Then
                ' Drawn at x = 0, which assumes the first section lies there.
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, 0, yRef1, 0, yRef2, MyParAff)
            End If

            ' From the second section on, each step joins the previous moment to this one and adds
            ' a vertical line to the axis. The first section's vertical is the end line above.
            For iPnt = 1 To xSections.Count - 1

                yRef1 = yRef2
                yRef2 = yRef + RefMoment * MEd(iPnt)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, xSections.Item(iPnt - 1), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Draw the line for dimension
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment2, xSections.Item(iPnt), yRef, xSections.Item(iPnt), yRef2, MyParAff)

            Next iPnt 'Next section to be defined

            ' END MOMENT (AT x = L)
            If MEd(xSections.Count - 1) <> 0 Then
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, xSections.Item(xSections.Count - 1), yRef2, xSections.Item(xSections.Count - 1), yRef, MyParAff)
            End If

            ' Release
            Pen_Moment2.Dispose()
            Pen_Moment.Dispose()

        End If

    End Sub

    Private Sub ShowDiagramShear(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean)
        ' --------------------------------------------------------------------------------
        ' *** Show the Diagram for zy section about the position of the element        ***
        ' --------------------------------------------------------------------------------
        Dim iPnt As Integer
        Dim RefShear As Double

        Dim yRef1 As Double
        Dim yRef2 As Double

        ' SHEAR FORCE
        If lShowShearForce Then

            ' Scale of the diagram
            If Math.Max(Math.Abs(Vmax), Math.Abs(Vmin)) > 0 Then
                RefShear = dCarac / Math.Max(Math.Abs(Vmax), Math.Abs(Vmin))
            Else
                ' A unit scale is used when every shear is zero, so no division by zero occurs.
                RefShear = 1
            End If

            Dim Pen_Shear As New Pen(Mod_Declarations.ColorDiagramShear, 2)
            Dim Pen_Shear2 As New Pen(Mod_Declarations.ColorDiagramShear)

            ' END SHEAR (AT x = 0)
            If VEd(0, 1) <> 0 Then
                ' At x = 0 the right value is drawn, since the left one was cleared to 0 in
                ' InternalForces.
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, 0, yRef, 0, yRef + RefShear * VEd(0, 1), MyParAff)
            End If

            ' Loop to plot all points of the diagrams
            For iPnt = 1 To xSections.Count - 1

                ' Initialisation of the first point
                yRef1 = yRef + RefShear * VEd(iPnt - 1, 1)
                ' A sloped line runs from the right value at the previous section to the left
                ' value at this one, then a vertical line spans the jump between this section's
                ' two values.
                yRef2 = yRef + RefShear * VEd(iPnt, 0)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(iPnt - 1), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Second point
                yRef1 = yRef + RefShear * VEd(iPnt, 0)
                yRef2 = yRef + RefShear * VEd(iPnt, 1)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(iPnt), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Draw the line for dimension
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear2, xSections.Item(iPnt), yRef, xSections.Item(iPnt), yRef2, MyParAff)

            Next iPnt 'Next section to be defined

            ' END SHEAR (AT x = L)
            If VEd(xSections.Count - 1, 0) <> 0 Then
                ' At x = L the left value is drawn, since the right one was cleared to 0.
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(xSections.Count - 1), yRef, xSections.Item(xSections.Count - 1), yRef + RefShear * VEd(xSections.Count - 1, 0), MyParAff)
            End If

            ' Release
            Pen_Shear2.Dispose()
            Pen_Shear.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Mirrors ShowDiagramMoment with the _zz results.
    ''' </summary>
    Private Sub ShowDiagramMoment_zz(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowMoment As Boolean)
        ' --------------------------------------------------------------------------------
        ' *** Show the Diagram for /zy section about the position of the element       ***
        ' --------------------------------------------------------------------------------
        Dim iPnt As Integer
        Dim RefMoment As Double

        Dim yRef1 As Double
        Dim yRef2 As Double

        ' MOMENT
        If lShowMoment Then

            RefMoment = -1

            ' Scale of the diagram
            If Math.Max(Math.Abs(Mmax_zz), Math.Abs(Mmin_zz)) > 0 Then
                RefMoment = -dCarac / Math.Max(Math.Abs(Mmax_zz), Math.Abs(Mmin_zz))
            End If

            Dim Pen_Moment As New Pen(Mod_Declarations.ColorDiagramMoment, 2)
            Dim Pen_Moment2 As New Pen(Mod_Declarations.ColorDiagramMoment)

            yRef1 = yRef
            yRef2 = yRef + RefMoment * MEd_zz(0)

            ' END MOMENT (AT x = 0)
            If MEd_zz(0) <> 0 Then
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, 0, yRef1, 0, yRef2, MyParAff)
            End If

            For iPnt = 1 To xSections.Count - 1

                yRef1 = yRef2
                yRef2 = yRef + RefMoment * MEd_zz(iPnt)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, xSections.Item(iPnt - 1), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Draw the line for dimension
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment2, xSections.Item(iPnt), yRef, xSections.Item(iPnt), yRef2, MyParAff)

            Next iPnt 'Next section to be defined

            ' END MOMENT (AT x = L)
            If MEd_zz(xSections.Count - 1) <> 0 Then
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Moment, xSections.Item(xSections.Count - 1), yRef2, xSections.Item(xSections.Count - 1), yRef, MyParAff)
            End If

            ' Release
            Pen_Moment2.Dispose()
            Pen_Moment.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Mirrors ShowDiagramShear with the _zz results.
    ''' </summary>
    Private Sub ShowDiagramShear_zz(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean)
        ' --------------------------------------------------------------------------------
        ' *** Show the Diagram for zy section about the position of the element        ***
        ' --------------------------------------------------------------------------------
        Dim iPnt As Integer
        Dim RefShear As Double

        Dim yRef1 As Double
        Dim yRef2 As Double

        ' SHEAR FORCE
        If lShowShearForce Then

            ' Scale of the diagram
            If Math.Max(Math.Abs(Vmax_zz), Math.Abs(Vmin_zz)) > 0 Then
                RefShear = dCarac / Math.Max(Math.Abs(Vmax_zz), Math.Abs(Vmin_zz))
            Else
                RefShear = 1
            End If

            Dim Pen_Shear As New Pen(Mod_Declarations.ColorDiagramShear, 2)
            Dim Pen_Shear2 As New Pen(Mod_Declarations.ColorDiagramShear)

            ' END SHEAR (AT x = 0)
            If VEd_zz(0, 1) <> 0 Then
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, 0, yRef, 0, yRef + RefShear * VEd_zz(0, 1), MyParAff)
            End If

            ' Loop to plot all points of the diagrams
            For iPnt = 1 To xSections.Count - 1

                ' Initialisation of the first point
                yRef1 = yRef + RefShear * VEd_zz(iPnt - 1, 1)
                yRef2 = yRef + RefShear * VEd_zz(iPnt, 0)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(iPnt - 1), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Second point
                yRef1 = yRef + RefShear * VEd_zz(iPnt, 0)
                yRef2 = yRef + RefShear * VEd_zz(iPnt, 1)
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(iPnt), yRef1, xSections.Item(iPnt), yRef2, MyParAff)

                ' Draw the line for dimension
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear2, xSections.Item(iPnt), yRef, xSections.Item(iPnt), yRef2, MyParAff)

            Next iPnt 'Next section to be defined

            ' END SHEAR (AT x = L)
            If VEd_zz(xSections.Count - 1, 0) <> 0 Then
                Mod_GraphicalTools.AddLigne(MyGr, Pen_Shear, xSections.Item(xSections.Count - 1), yRef, xSections.Item(xSections.Count - 1), yRef + RefShear * VEd_zz(xSections.Count - 1, 0), MyParAff)
            End If

            ' Release
            Pen_Shear2.Dispose()
            Pen_Shear.Dispose()

        End If

    End Sub

End Class
