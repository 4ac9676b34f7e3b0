Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

''' <summary>
''' Holds one load case for a single member on two bending axes: major-axis loads in
''' ConcentratedLoads, DistributedLoads, EndMoments and SurfaceLoad, and minor-axis loads in the
''' matching *_zz fields. SectionsDefinition fills xSections first. InternalForces,
''' InternalForces_zz, Deflections and Deflections_zz size their result arrays from that list and
''' store the extremes. The Show* methods and DeflectionSign then read those stored results. Both
''' axes share one xSections list, so after any load or member change the sections must be rebuilt
''' and both axes recomputed.
''' </summary>
Public Class cls_LoadCase
#Region "Variables"
    Public Analyse2D As cls_Analyse2D
#End Region

#Region "Public Variables"

    Public Notation As String   'notation, ex: G, P, Q1...
    Public Description As String    'Description of a case, ex: Dead Load, People

    Public Psi0 As Double = 1 'coefficient for accompanying value: Q = Psi0 * q
    Public Psi1 As Double = 1
    Public Psi2 As Double = 1

    ''' <summary>
    ''' Each entry gives a force F at position x. SectionsDefinition inserts each x as a section, so
    ''' the shear jump under the load falls on a section rather than between two of them.
    ''' </summary>
    Public ConcentratedLoads As New List(Of cls_ConcentratedLoads) 'concentrated load variables
    ''' <summary>
    ''' Each entry is a linearly varying line load from q1 at x1 to q2 at x2. Both ends become
    ''' sections, so the bends in the shear and moment diagrams fall on computed points.
    ''' </summary>
    Public DistributedLoads As New List(Of cls_DistributedLoads) 'distributed load variables
    ''' <summary>
    ''' Index 0 acts at x = 0 and index 1 at x = L. On a simply supported member MEd starts at
    ''' -EndMoments(0) and ends at +EndMoments(1). A cantilever reads only index 1, as a moment that
    ''' stays constant along the whole length.
    ''' </summary>
    Public EndMoments(1) As Double
    Public AxialForce As Double 'axial force (simply supported member)
    Public SurfaceLoad As Double    'Surface load - defined only in case of uniform load, N.B.: must be always positive
    ''' <summary>
    ''' Stays in ascending order from 0 to the member length, because inserts only ever go strictly
    ''' between two neighbours. Every result array (MEd, VEd, w and their _zz and NoEnd forms) is
    ''' indexed by position in this list.
    ''' </summary>
    Public xSections As New List(Of Double) 'x - cross-sections where internal forces are written
    Public MEd() As Double   'major axis bending moment values
    ''' <summary>
    ''' The second index holds the shear just left (0) and just right (1) of each section. The two
    ''' differ only where a concentrated load sits on that section. VEd(0,0) and VEd(last,1) are
    ''' forced to 0 because they lie outside the member.
    ''' </summary>
    Public VEd(,) As Double   'shear force values due to major axis bending moment
    ''' <summary>
    ''' The same results as MEd and VEd with the end-moment contribution taken out again. They are
    ''' filled at the end of InternalForces.
    ''' </summary>
    Public MEd_NoEnd() As Double   'major axis bending moment values - no end moment
    Public VEd_NoEnd(,) As Double   'shear force values due to major axis bending moment- no end moment
    Public Mmax As Double  'maximal major axis bending moment value
    Public xMmax As Double     'x - maximal major axis bending moment value
    Public Mmin As Double  'minimal major axis bending moment value
    Public xMmin As Double     'x - minimal major axis bending moment value
    Public Vmax As Double  'maximal shear force required by VEd (diagram shear force value)
    Public xVmax As Double     'x - maximal shear force required by VEd
    Public Vmin As Double  'minimal shear force required by VEd (diagram shear force value)
    Public xVmin As Double     'x - minimal shear force required by VEd
    ''' <summary>
    ''' A positive load F gives a positive w under both support types. Values are the closed-form
    ''' deflections divided by the EI passed to Deflections.
    ''' </summary>
    Public w() As Double      'deflection values
    Public Wmax As Double  'maximal deflection value
    Public xWmax As Double     'x - maximal deflection value
    Public Wmin As Double  'minimal deflection value
    Public xWmin As Double     'x - minimal deflection value
    ''' <summary>
    ''' For a simply supported member with F = 10 at x = 2 and L = 5, Total_RVL is 6 and Total_RVR
    ''' is 4. A cantilever only changes Total_RVL and Total_RML, so Total_RVR stays 0.
    ''' </summary>
    Public Total_RVL As Double  'sum of left vertical force
    Public Total_RVR As Double  'sum of right vertical forces
    Public Total_RML As Double  'sum of left bending moment

    ''' <summary>
    ''' Minor-axis input, laid out the same way as the major-axis lists. This axis has no axial
    ''' force term.
    ''' </summary>
    Public ConcentratedLoads_zz As New List(Of cls_ConcentratedLoads) 'concentrated load variables
    Public DistributedLoads_zz As New List(Of cls_DistributedLoads) 'distributed load variables
    Public EndMoments_zz(1) As Double
    Public SurfaceLoad_zz As Double
    ''' <summary>
    ''' The _zz result arrays use the same indexing and side conventions as MEd and VEd.
    ''' </summary>
    Public MEd_zz() As Double   'minor axis bending moment values
    Public VEd_zz(,) As Double   'shear force values due to major axis bending moment
    Public MEd_zz_NoEnd() As Double   'minor axis bending moment values
    Public VEd_zz_NoEnd(,) As Double   'shear force values due to major axis bending moment
    Public Mmax_zz As Double  'maximal minor axis bending moment value
    Public xMmax_zz As Double     'x - maximal minor axis bending moment value
    Public Mmin_zz As Double  'minimal minor axis bending moment value
    Public xMmin_zz As Double     'x - minimal minor axis bending moment value
    Public Vmax_zz As Double  'maximal shear force required by VEd (diagram shear force value)
    Public xVmax_zz As Double     'x - maximal shear force required by VEd
    Public Vmin_zz As Double  'minimal shear force required by VEd (diagram shear force value)
    Public xVmin_zz As Double     'x - minimal shear force required by VEd
    Public w_zz() As Double      'deflection values
    Public Wmax_zz As Double  'maximal deflection value
    Public xWmax_zz As Double     'x - maximal deflection value
    Public Wmin_zz As Double  'minimal deflection value
    Public xWmin_zz As Double     'x - minimal deflection value
    ''' <summary>
    ''' Minor-axis reaction sums, built the same way as Total_RVL, Total_RVR and Total_RML.
    ''' </summary>
    Public Total_RVL_zz As Double  'sum of left vertical force
    Public Total_RVR_zz As Double  'sum of right vertical forces
    Public Total_RML_zz As Double  'sum of left bending moment

#End Region
#Region "Properties"
    ''' <summary>
    ''' Checks both axes. A list that holds entries counts as defined even if every value in it is
    ''' zero. Psi factors, Notation and Description are not examined.
    ''' </summary>
    Public ReadOnly Property IsDefined As Boolean
        'returns true if some loads are defined
        Get
            If ConcentratedLoads.Count > 0 Then Return True
            If DistributedLoads.Count > 0 Then Return True
            If EndMoments(0) <> 0 Then Return True
            If EndMoments(1) <> 0 Then Return True
            If AxialForce <> 0 Then Return True
            If SurfaceLoad <> 0 Then Return True
            If ConcentratedLoads_zz.Count > 0 Then Return True
            If DistributedLoads_zz.Count > 0 Then Return True
            If EndMoments_zz(0) <> 0 Then Return True
            If EndMoments_zz(1) <> 0 Then Return True
            If SurfaceLoad_zz <> 0 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Default property, so calling loadCase(member) returns this value. It multiplies the mean of
    ''' the two widths by SurfaceLoad. For example, LeftWidth 2, RightWidth 3 and SurfaceLoad 5 give
    ''' (2 + 3) / 2 * 5 = 12.5 per unit length over the whole member.
    ''' </summary>
    Default ReadOnly Property UniformLoad(MyMember As cls_Member) As Double
        'Returns Uniform Load defined thanks to SurfaceLoad
        Get
            Return (MyMember.LeftWidth + MyMember.RightWidth) / 2 * SurfaceLoad
        End Get
    End Property
    ''' <summary>
    ''' Same mean-width rule applied to SurfaceLoad_zz. It is not the default property, so it must
    ''' be called by name.
    ''' </summary>
    ReadOnly Property UniformLoad_zz(MyMember As cls_Member) As Double
        'Returns Uniform Load defined thanks to SurfaceLoad_zz
        Get
            Return (MyMember.LeftWidth + MyMember.RightWidth) / 2 * SurfaceLoad_zz
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Sets every input to its neutral value. The result arrays stay Nothing until the calculation
    ''' methods run, so the Show* methods must not be called before them.
    ''' </summary>
    Public Sub New(ByVal MyNotation As String, MyDescription As String)
        'Initialise the class
        Notation = MyNotation
        Description = MyDescription
        Psi0 = 1 : Psi1 = 1 : Psi2 = 1
        ConcentratedLoads.Clear()
        DistributedLoads.Clear()
        AxialForce = 0
        EndMoments(0) = 0
        EndMoments(1) = 0
        SurfaceLoad = 0
        '
        ConcentratedLoads_zz.Clear()
        DistributedLoads_zz.Clear()
        EndMoments_zz(0) = 0 : EndMoments_zz(1) = 0
        SurfaceLoad_zz = 0
    End Sub

    ''' <summary>
    ''' The load lists get new objects built from each source entry, so adding or removing loads in
    ''' the copy leaves the source lists untouched. xSections values are copied. Computed results
    ''' (MEd, VEd, w, extremes, reactions) and Analyse2D are not copied, so InternalForces and
    ''' Deflections must run on the copy before its diagrams or extremes are read.
    ''' </summary>
    Public Sub New(ByVal MyLoadCase As cls_LoadCase)
        'Copy
        Notation = MyLoadCase.Notation
        Description = MyLoadCase.Description
        Psi0 = MyLoadCase.Psi0
        Psi1 = MyLoadCase.Psi1
        Psi2 = MyLoadCase.Psi2
        ConcentratedLoads.Clear()
        For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
            ConcentratedLoads.Add(New cls_ConcentratedLoads(MyLoadCase.ConcentratedLoads(i)))
        Next i
        DistributedLoads.Clear()
        For i = 0 To MyLoadCase.DistributedLoads.Count - 1
            DistributedLoads.Add(New cls_DistributedLoads(MyLoadCase.DistributedLoads(i)))
        Next i
        AxialForce = MyLoadCase.AxialForce
        ' Copied element by element so the copy owns its own two-element array instead of sharing
        ' the source array.
        For i = 0 To 1
            EndMoments(i) = MyLoadCase.EndMoments(i)
        Next i
        SurfaceLoad = MyLoadCase.SurfaceLoad
        '
        ConcentratedLoads_zz.Clear()
        For i = 0 To MyLoadCase.ConcentratedLoads_zz.Count - 1
            ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyLoadCase.ConcentratedLoads_zz(i)))
        Next i
        DistributedLoads_zz.Clear()
        For i = 0 To MyLoadCase.DistributedLoads_zz.Count - 1
            DistributedLoads_zz.Add(New cls_DistributedLoads(MyLoadCase.DistributedLoads_zz(i)))
        Next i
        For i = 0 To 1
            EndMoments_zz(i) = MyLoadCase.EndMoments_zz(i)
        Next i
        SurfaceLoad_zz = MyLoadCase.SurfaceLoad_zz
        xSections.Clear()
        xSections.AddRange(MyLoadCase.xSections)
    End Sub

#Region "Major Axis Bending Moment"

    ''' <summary>
    ''' Builds a grid of 51 equally spaced points, then adds restraint positions (when restraints
    ''' are not continuous) and every load position from both axes. Example with L = 5: the step is
    ''' 0.1. A load at 1.234 is inserted between 1.2 and 1.3. A load at 1.205 lies within 0.01 of
    ''' 1.2 and is not inserted, so its jump falls between sections. This method must run before the
    ''' calculation methods, because they size their arrays from xSections.
    ''' </summary>
    Sub SectionsDefinition(ByVal MyMember As cls_Member)
        'Sections defintion (location of diagram calculation - final user defined)
        xSections.Clear()
        ' The first point is 0 and the last is Length/50*50. Later inserts never displace these
        ' two ends.
        For i = 0 To 50
            xSections.Add(MyMember.Length / 50 * i)
        Next i
        If Not MyMember.LateralRestraints.IsContinue Then
            For i = 0 To MyMember.LateralRestraints.xSections.Count - 1
                AddSectionIntoListSections(MyMember.LateralRestraints.xSections(i).x)
            Next i
        End If
        For i = 0 To ConcentratedLoads.Count - 1
            AddSectionIntoListSections(ConcentratedLoads(i).x)
        Next i
        For i = 0 To DistributedLoads.Count - 1
            AddSectionIntoListSections(DistributedLoads(i).x1)
            AddSectionIntoListSections(DistributedLoads(i).x2)
        Next i
        '
        For i = 0 To ConcentratedLoads_zz.Count - 1
            AddSectionIntoListSections(ConcentratedLoads_zz(i).x)
        Next i
        For i = 0 To DistributedLoads_zz.Count - 1
            AddSectionIntoListSections(DistributedLoads_zz(i).x1)
            AddSectionIntoListSections(DistributedLoads_zz(i).x2)
        Next i
        ' Repeating the restraint positions adds nothing. Each one is already within 0.01 of a
        ' section, so AddSectionIntoListSections finds no gap for it.
        If Not MyMember.LateralRestraints.IsContinue Then
            For i = 0 To MyMember.LateralRestraints.xSections.Count - 1
                AddSectionIntoListSections(MyMember.LateralRestraints.xSections(i).x)
            Next i
        End If
    End Sub


    ''' <summary>
    ''' Builds the major-axis diagrams by superposition. The end-moment pass assigns values with
    ''' '='. The distributed, uniform and concentrated passes then add onto them, so the end-moment
    ''' pass must stay first. Afterwards the outer shear sides are zeroed, the NoEnd copies are
    ''' built and the extremes are scanned. Requires a populated xSections and a nonzero length,
    ''' since several terms divide by L.
    ''' </summary>
    Sub InternalForces(ByVal MyMember As cls_Member)
        'Internal forces calculation

        Dim L As Double = MyMember.Length
        Dim Fy1 As Double, Fy2 As Double
        Dim M1 As Double, V1 As Double, V2 As Double
        Dim x1 As Double, x As Double, x2 As Double

        ' ReDim allocates zeroed arrays sized to the current sections, which drops any previous
        ' call's results.
        ReDim VEd(xSections.Count - 1, 1)
        ReDim MEd(xSections.Count - 1)

        'Simply supported member
        Total_RVL = 0
        Total_RVR = 0
        Total_RML = 0

        'End moment
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            ' Equilibrium of the two end moments gives equal and opposite support forces. Example:
            ' EndMoments 10 and 20 with L = 5 give V1 = 6. MEd then runs from -10 at x = 0 to 6*5
            ' - 10 = 20 at x = 5.
            V1 = (EndMoments(0) + EndMoments(1)) / L
            V2 = -V1
            Total_RVL = Total_RVL + V1
            Total_RVR = Total_RVR + V2
        Else
            'cantilever
            M1 = -EndMoments(1)
            V1 = 0
            Total_RML = Total_RML + M1
            Total_RVL = Total_RVL + V1
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                VEd(i, 0) = V1
                VEd(i, 1) = V1
                MEd(i) = V1 * x - EndMoments(0)
            Else
                'cantilever
                VEd(i, 0) = 0
                VEd(i, 1) = 0
                MEd(i) = EndMoments(1)
            End If
        Next i
        'Distributed load
        For j = 0 To DistributedLoads.Count - 1
            Fy1 = DistributedLoads(j).q1
            x1 = DistributedLoads(j).x1
            Fy2 = DistributedLoads(j).q2
            x2 = DistributedLoads(j).x2
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                'Simply supported
                V1 = (Fy1 * (1 - (x1 + x2) / 2 / L) + (Fy2 - Fy1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                V2 = (Fy1 * (x1 + x2) / 2 / L + (Fy2 - Fy1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
                Total_RVL = Total_RVL + V1
                Total_RVR = Total_RVR + V2
            Else
                'Cantilever
                M1 = -(Fy1 * (x1 + x2) + (Fy2 - Fy1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                V1 = (Fy1 + Fy2) * (x2 - x1) / 2
                Total_RML = Total_RML + M1
                Total_RVL = Total_RVL + V1
            End If
            For i = 0 To xSections.Count - 1
                x = xSections(i)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    ' There are three zones. Before x1 only the left reaction acts. Inside the
                    ' load, the part of the trapezoid between x1 and x is subtracted. After x2 the
                    ' values are written from the right support as -V2 and V2*(L-x), which by
                    ' equilibrium equal the left-side expression.
                    If x <= x1 Then
                        VEd(i, 0) += V1
                        VEd(i, 1) += V1
                        MEd(i) += V1 * x
                    ElseIf x1 < x And x < x2 Then
                        VEd(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        VEd(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        MEd(i) += V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
                    ElseIf x >= x2 Then
                        VEd(i, 0) += -V2
                        VEd(i, 1) += -V2
                        MEd(i) += V2 * (L - x)
                    End If
                Else        'Cantilever
                    If x <= x1 Then
                        VEd(i, 0) += V1
                        VEd(i, 1) += V1
                        MEd(i) += M1 + V1 * x
                    ElseIf x1 < x And x < x2 Then
                        VEd(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        VEd(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        MEd(i) += M1 + V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
                    ElseIf x >= x2 Then
                        VEd(i, 0) += 0
                        VEd(i, 1) += 0
                        MEd(i) += 0
                    End If
                End If
            Next i
        Next j
        'Uniform load
        x1 = 0
        Fy1 = UniformLoad(MyMember)
        x2 = L
        Fy2 = Fy1
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            'Simply supported
            V1 = (Fy1 * (1 - (x1 + x2) / 2 / L) + (Fy2 - Fy1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
            V2 = (Fy1 * (x1 + x2) / 2 / L + (Fy2 - Fy1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            Total_RVL = Total_RVL + V1
            Total_RVR = Total_RVR + V2
        Else
            'Cantilever
            M1 = -(Fy1 * (x1 + x2) + (Fy2 - Fy1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            V1 = (Fy1 + Fy2) * (x2 - x1) / 2
            Total_RML = Total_RML + M1
            Total_RVL = Total_RVL + V1
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                VEd(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                VEd(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                MEd(i) += V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
            Else        'Cantilever
                VEd(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                VEd(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                MEd(i) += M1 + V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
            End If
        Next i

        'Concentrated loads
        For k = 0 To ConcentratedLoads.Count - 1
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                'Simply supported
                V1 = ConcentratedLoads(k).F * (L - ConcentratedLoads(k).x) / L
                V2 = ConcentratedLoads(k).F * ConcentratedLoads(k).x / L
                Total_RVL = Total_RVL + V1
                Total_RVR = Total_RVR + V2
            Else
                'Cantilever
                M1 = -ConcentratedLoads(k).F * ConcentratedLoads(k).x
                V1 = ConcentratedLoads(k).F
                Total_RML = Total_RML + M1
                Total_RVL = Total_RVL + V1
            End If
            For i = 0 To xSections.Count - 1
                x = xSections(i)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    ' The 0.00001 tolerance matches the section inserted at the load position.
                    ' That section gets the left value V1 and the right value V1 - F, which is
                    ' what draws the vertical jump.
                    If Math.Abs(x - ConcentratedLoads(k).x) <= 0.00001 Then
                        VEd(i, 0) = VEd(i, 0) + V1
                        VEd(i, 1) = VEd(i, 1) + (V1 - ConcentratedLoads(k).F)
                        MEd(i) = MEd(i) + V1 * x
                    ElseIf xSections(i) < ConcentratedLoads(k).x Then
                        VEd(i, 0) = VEd(i, 0) + V1
                        VEd(i, 1) = VEd(i, 1) + V1
                        MEd(i) = MEd(i) + V1 * x
                    Else
                        VEd(i, 0) = VEd(i, 0) + (V1 - ConcentratedLoads(k).F)
                        VEd(i, 1) = VEd(i, 1) + (V1 - ConcentratedLoads(k).F)
                        MEd(i) = MEd(i) + V2 * (L - x)
                    End If
                Else    'Cantilever
                    ' At the load point on a cantilever, the left side carries F while the right
                    ' side and the moment are zero. Before the load, MEd gains M1 + F*x =
                    ' -F*(a-x). Example: F = 5 at 3 gives -15 at x = 0 and -10 at x = 1.
                    If Math.Abs(xSections(i) - ConcentratedLoads(k).x) <= 0.00001 Then
                        VEd(i, 0) = VEd(i, 0) + V1
                        VEd(i, 1) = VEd(i, 1) + 0
                        MEd(i) = MEd(i) + 0
                    ElseIf xSections(i) < ConcentratedLoads(k).x Then
                        VEd(i, 0) = VEd(i, 0) + V1
                        VEd(i, 1) = VEd(i, 1) + V1
                        MEd(i) = MEd(i) + M1 + V1 * x
                    Else
                        VEd(i, 0) = VEd(i, 0) + 0
                        VEd(i, 1) = VEd(i, 1) + 0
                        MEd(i) = MEd(i) + 0
                    End If
                End If
            Next i
        Next k
        ' No shear exists outside the member, so the outer sides of the end sections are zeroed.
        ' The shear diagram starts and closes on its baseline there, and these zeros also take
        ' part in the extreme scan below.
        VEd(0, 0) = 0
        VEd(xSections.Count - 1, 1) = 0

        'Both end moments - set with zero value
        ReDim VEd_NoEnd(xSections.Count - 1, 1)
        ReDim MEd_NoEnd(xSections.Count - 1)
        VEd_NoEnd = VEd.Clone
        MEd_NoEnd = MEd.Clone
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            ' V1 is recomputed because it has held other loads' reactions since the end-moment
            ' pass.
            V1 = (EndMoments(0) + EndMoments(1)) / L
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                ' The two outer sides are skipped, so they keep the zero set above rather than
                ' becoming -V1.
                If i > 0 Then
                    VEd_NoEnd(i, 0) = VEd_NoEnd(i, 0) - V1
                End If
                If i < xSections.Count - 1 Then
                    VEd_NoEnd(i, 1) = VEd_NoEnd(i, 1) - V1
                End If
                MEd_NoEnd(i) = MEd_NoEnd(i) - (V1 * x - EndMoments(0))
            Else    'Cantilever
                MEd_NoEnd(i) = MEd_NoEnd(i) - EndMoments(1)
            End If
        Next i

        'End values                  
        Mmax = MEd(0)
        xMmax = xSections(0)
        Mmin = MEd(0)
        xMmin = xSections(0)
        For i = 1 To xSections.Count - 1
            'init with first MEd value
            If Mmax < MEd(i) Then
                Mmax = MEd(i)
                xMmax = xSections(i)
            End If
            If Mmin > MEd(i) Then
                Mmin = MEd(i)
                xMmin = xSections(i)
            End If
        Next i
        ' Both sides of every section are compared, and the stored position is the section's x
        ' whichever side won. Because VEd(0,0) is zero, Vmax is never below 0 and Vmin is never
        ' above 0.
        Vmax = Math.Max(VEd(0, 0), VEd(0, 1))
        xVmax = xSections(0)
        Vmin = Math.Min(VEd(0, 0), VEd(0, 1))
        xVmin = xSections(0)
        For i = 1 To xSections.Count - 1
            If Vmax < VEd(i, 0) Then
                Vmax = VEd(i, 0)
                xVmax = xSections(i)
            End If
            If Vmax < VEd(i, 1) Then
                Vmax = VEd(i, 1)
                xVmax = xSections(i)
            End If
            If Vmin > VEd(i, 0) Then
                Vmin = VEd(i, 0)
                xVmin = xSections(i)
            End If
            If Vmin > VEd(i, 1) Then
                Vmin = VEd(i, 1)
                xVmin = xSections(i)
            End If
        Next i
    End Sub

#End Region
#Region "Minor Axis Bending Moment"
    ''' <summary>
    ''' Runs the same superposition as InternalForces on the minor-axis inputs and writes only the
    ''' _zz fields and reactions. It shares xSections with the major axis, which SectionsDefinition
    ''' already filled with the minor-axis load positions. The end-moment pass must stay first here
    ''' too, because it assigns rather than adds.
    ''' </summary>
    Sub InternalForces_zz(ByVal MyMember As cls_Member)
        'Internal forces calculation

        Dim L As Double = MyMember.Length
        Dim Fy1 As Double, Fy2 As Double
        Dim M1 As Double, V1 As Double, V2 As Double
        Dim x1 As Double, x As Double, x2 As Double

        ReDim VEd_zz(xSections.Count - 1, 1)
        ReDim MEd_zz(xSections.Count - 1)

        'Simply supported member
        Total_RVL_zz = 0
        Total_RVR_zz = 0
        Total_RML_zz = 0

        'End moment
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            ' End moments on the minor axis: V1 = (EndMoments_zz(0) + EndMoments_zz(1)) / L, with
            ' the same signs as on the major axis.
            V1 = (EndMoments_zz(0) + EndMoments_zz(1)) / L
            V2 = -V1
            Total_RVL_zz = Total_RVL_zz + V1
            Total_RVR_zz = Total_RVR_zz + V2
        Else
            'cantilever
            M1 = -EndMoments_zz(1)
            V1 = 0
            Total_RML_zz = Total_RML_zz + M1
            Total_RVL_zz = Total_RVL_zz + V1
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                VEd_zz(i, 0) = V1
                VEd_zz(i, 1) = V1
                MEd_zz(i) = V1 * x - EndMoments_zz(0)
            Else
                'cantilever
                VEd_zz(i, 0) = 0
                VEd_zz(i, 1) = 0
                MEd_zz(i) = EndMoments_zz(1)
            End If
        Next i
        'Distributed load
        For j = 0 To DistributedLoads_zz.Count - 1
            Fy1 = DistributedLoads_zz(j).q1
            x1 = DistributedLoads_zz(j).x1
            Fy2 = DistributedLoads_zz(j).q2
            x2 = DistributedLoads_zz(j).x2
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                'Simply supported
                V1 = (Fy1 * (1 - (x1 + x2) / 2 / L) + (Fy2 - Fy1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                V2 = (Fy1 * (x1 + x2) / 2 / L + (Fy2 - Fy1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
                Total_RVL_zz = Total_RVL_zz + V1
                Total_RVR_zz = Total_RVR_zz + V2
            Else
                'Cantilever
                M1 = -(Fy1 * (x1 + x2) + (Fy2 - Fy1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                V1 = (Fy1 + Fy2) * (x2 - x1) / 2
                Total_RML_zz = Total_RML_zz + M1
                Total_RVL_zz = Total_RVL_zz + V1
            End If
            For i = 0 To xSections.Count - 1
                x = xSections(i)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    If x <= x1 Then
                        VEd_zz(i, 0) += V1
                        VEd_zz(i, 1) += V1
                        MEd_zz(i) += V1 * x
                    ElseIf x1 < x And x < x2 Then
                        VEd_zz(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        VEd_zz(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        MEd_zz(i) += V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
                    ElseIf x >= x2 Then
                        VEd_zz(i, 0) += -V2
                        VEd_zz(i, 1) += -V2
                        MEd_zz(i) += V2 * (L - x)
                    End If
                Else        'Cantilever
                    If x <= x1 Then
                        VEd_zz(i, 0) += V1
                        VEd_zz(i, 1) += V1
                        MEd_zz(i) += M1 + V1 * x
                    ElseIf x1 < x And x < x2 Then
                        VEd_zz(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        VEd_zz(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                        MEd_zz(i) += M1 + V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
                    ElseIf x >= x2 Then
                        VEd_zz(i, 0) += 0
                        VEd_zz(i, 1) += 0
                        MEd_zz(i) += 0
                    End If
                End If
            Next i
        Next j
        'Uniform load
        x1 = 0
        ' The uniform minor-axis load comes from SurfaceLoad_zz through the same mean-width rule.
        Fy1 = UniformLoad_zz(MyMember)
        x2 = L
        Fy2 = Fy1
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            'Simply supported
            V1 = (Fy1 * (1 - (x1 + x2) / 2 / L) + (Fy2 - Fy1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
            V2 = (Fy1 * (x1 + x2) / 2 / L + (Fy2 - Fy1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            Total_RVL_zz = Total_RVL_zz + V1
            Total_RVR_zz = Total_RVR_zz + V2
        Else
            'Cantilever
            M1 = -(Fy1 * (x1 + x2) + (Fy2 - Fy1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            V1 = (Fy1 + Fy2) * (x2 - x1) / 2
            Total_RML_zz = Total_RML_zz + M1
            Total_RVL_zz = Total_RVL_zz + V1
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                VEd_zz(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                VEd_zz(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                MEd_zz(i) += V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
            Else        'Cantilever
                VEd_zz(i, 0) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                VEd_zz(i, 1) += V1 - (Fy1 + (Fy2 - Fy1) / 2 * (x - x1) / (x2 - x1)) * (x - x1)
                MEd_zz(i) += M1 + V1 * x - (3 * Fy1 + (Fy2 - Fy1) * (x - x1) / (x2 - x1)) * (x - x1) ^ 2 / 6
            End If
        Next i

        'Concentrated loads_zz
        For k = 0 To ConcentratedLoads_zz.Count - 1
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                'Simply supported
                V1 = ConcentratedLoads_zz(k).F * (L - ConcentratedLoads_zz(k).x) / L
                V2 = ConcentratedLoads_zz(k).F * ConcentratedLoads_zz(k).x / L
                Total_RVL_zz = Total_RVL_zz + V1
                Total_RVR_zz = Total_RVR_zz + V2
            Else
                'Cantilever
                M1 = -ConcentratedLoads_zz(k).F * ConcentratedLoads_zz(k).x
                V1 = ConcentratedLoads_zz(k).F
                Total_RML_zz = Total_RML_zz + M1
                Total_RVL_zz = Total_RVL_zz + V1
            End If
            For i = 0 To xSections.Count - 1
                x = xSections(i)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    ' Same load-point tolerance and left/right split as the major axis, so a
                    ' section at a minor-axis load carries the jump.
                    If Math.Abs(x - ConcentratedLoads_zz(k).x) <= 0.00001 Then
                        VEd_zz(i, 0) = VEd_zz(i, 0) + V1
                        VEd_zz(i, 1) = VEd_zz(i, 1) + (V1 - ConcentratedLoads_zz(k).F)
                        MEd_zz(i) = MEd_zz(i) + V1 * x
                    ElseIf xSections(i) < ConcentratedLoads_zz(k).x Then
                        VEd_zz(i, 0) = VEd_zz(i, 0) + V1
                        VEd_zz(i, 1) = VEd_zz(i, 1) + V1
                        MEd_zz(i) = MEd_zz(i) + V1 * x
                    Else
                        VEd_zz(i, 0) = VEd_zz(i, 0) + (V1 - ConcentratedLoads_zz(k).F)
                        VEd_zz(i, 1) = VEd_zz(i, 1) + (V1 - ConcentratedLoads_zz(k).F)
                        MEd_zz(i) = MEd_zz(i) + V2 * (L - x)
                    End If
                Else    'Cantilever
                    If Math.Abs(xSections(i) - ConcentratedLoads_zz(k).x) <= 0.00001 Then
                        VEd_zz(i, 0) = VEd_zz(i, 0) + V1
                        VEd_zz(i, 1) = VEd_zz(i, 1) + 0
                        MEd_zz(i) = MEd_zz(i) + 0
                    ElseIf xSections(i) < ConcentratedLoads_zz(k).x Then
                        VEd_zz(i, 0) = VEd_zz(i, 0) + V1
                        VEd_zz(i, 1) = VEd_zz(i, 1) + V1
                        MEd_zz(i) = MEd_zz(i) + M1 + V1 * x
                    Else
                        VEd_zz(i, 0) = VEd_zz(i, 0) + 0
                        VEd_zz(i, 1) = VEd_zz(i, 1) + 0
                        MEd_zz(i) = MEd_zz(i) + 0
                    End If
                End If
            Next i
        Next k
        ' Zeroes the outer sides on the minor axis for the same reason as on the major axis.
        VEd_zz(0, 0) = 0
        VEd_zz(xSections.Count - 1, 1) = 0

        'Both end moment - set with zero value
        ReDim VEd_zz_NoEnd(xSections.Count - 1, 1)
        ReDim MEd_zz_NoEnd(xSections.Count - 1)
        VEd_zz_NoEnd = VEd_zz.Clone
        MEd_zz_NoEnd = MEd_zz.Clone
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            V1 = (EndMoments_zz(0) + EndMoments_zz(1)) / L
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                If i > 0 Then
                    VEd_zz_NoEnd(i, 0) = VEd_zz_NoEnd(i, 0) - V1
                End If
                If i < xSections.Count - 1 Then
                    VEd_zz_NoEnd(i, 1) = VEd_zz_NoEnd(i, 1) - V1
                End If
                MEd_zz_NoEnd(i) = MEd_zz_NoEnd(i) - (V1 * x - EndMoments_zz(0))
            Else    'Cantilever
                MEd_zz_NoEnd(i) = MEd_zz_NoEnd(i) - EndMoments_zz(1)
            End If
        Next i


        'End values                  
        Mmax_zz = MEd_zz(0)
        xMmax_zz = xSections(0)
        Mmin_zz = MEd_zz(0)
        xMmin_zz = xSections(0)
        For i = 1 To xSections.Count - 1
            'init with first MEd_zz value
            If Mmax_zz < MEd_zz(i) Then
                Mmax_zz = MEd_zz(i)
                xMmax_zz = xSections(i)
            End If
            If Mmin_zz > MEd_zz(i) Then
                Mmin_zz = MEd_zz(i)
                xMmin_zz = xSections(i)
            End If
        Next i
        Vmax_zz = Math.Max(VEd_zz(0, 0), VEd_zz(0, 1))
        xVmax_zz = xSections(0)
        Vmin_zz = Math.Min(VEd_zz(0, 0), VEd_zz(0, 1))
        xVmin_zz = xSections(0)
        For i = 1 To xSections.Count - 1
            If Vmax_zz < VEd_zz(i, 0) Then
                Vmax_zz = VEd_zz(i, 0)
                xVmax_zz = xSections(i)
            End If
            If Vmax_zz < VEd_zz(i, 1) Then
                Vmax_zz = VEd_zz(i, 1)
                xVmax_zz = xSections(i)
            End If
            If Vmin_zz > VEd_zz(i, 0) Then
                Vmin_zz = VEd_zz(i, 0)
                xVmin_zz = xSections(i)
            End If
            If Vmin_zz > VEd_zz(i, 1) Then
                Vmin_zz = VEd_zz(i, 1)
                xVmin_zz = xSections(i)
            End If
        Next i
    End Sub

#End Region
#Region "Deflection"

    ''' <summary>
    ''' Returns in w the particular part of EI times the deflection at x for a trapezoid starting at
    ''' x1, and in dw its derivative, both without integration constants. The caller adds C5z*x +
    ''' C2z. The load term q1(x-x1)^4/24 + pc(x-x1)^5/120 is valid only for x1 ≤ x ≤ x2. In the
    ''' cantilever branch, R1 is the fixing moment and R2 the resultant force.
    ''' </summary>
    Private Sub wDistributed(ByVal MyMember As cls_Member, ByVal q1 As Double, ByVal x1 As Double, ByVal q2 As Double, ByVal x2 As Double, ByVal x As Double, ByRef w As Double, ByRef dw As Double)
        'returns the deflection at the x section + element due to a partial load - beam simply supported - None load case
        Dim p0, pc, R1, R2 As Double
        ' pc is the change in load intensity per unit length. Example: q1 = 2 to q2 = 6 over 0..4
        ' gives pc = 1. A zero-length load divides by zero here, and callers keep such loads out
        ' of the section loop.
        pc = (q2 - q1) / (x2 - x1)
        p0 = -pc * x1 + q1 + 2 * q2
        Dim L As Double = MyMember.Length
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            R1 = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
            R2 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            ' dw is the exact derivative of w. For example, q1(x-x1)^4/24 differentiates to
            ' q1(x-x1)^3/6, which is the first term of dw.
            w = -R1 * x ^ 3 / 6 + (x - x1) ^ 4 / 120 * (5 * q1 + pc * (x - x1))
            dw = -R1 * x ^ 2 / 2 + (x - x1) ^ 3 / 24 * (4 * q1 + pc * (x - x1))
        Else
            R1 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            R2 = (q1 + q2) * (x2 - x1) / 2
            w = -R1 * x ^ 2 / 2 - R2 * x ^ 3 / 6 + (x - x1) ^ 4 / 120 * (5 * q1 + pc * (x - x1))
            dw = -R1 * x - R2 * x ^ 2 / 2 + (x - x1) ^ 3 / 24 * (4 * q1 + pc * (x - x1))
        End If
    End Sub

    ''' <summary>
    ''' Builds deflections by superposition, like InternalForces. Each closed-form term is divided
    ''' by EI, so EI must be nonzero, and xSections must already be filled. The end-moment pass
    ''' assigns values with '=' and every later pass adds. The method finishes by scanning Wmax and
    ''' Wmin, which DeflectionSign and ShowDisplacement read.
    ''' </summary>
    Sub Deflections(ByVal MyMember As cls_Member, ByVal EI As Double)
        'deflection calculation
        Dim L As Double = MyMember.Length
        Dim q1, q2, x1, x2, w0, w1, dw, dw2 As Double
        Dim R1, R2, Mf1 As Double
        Dim C1z, C2z, C3z, C4z, C5z, C6z As Double
        Dim x As Double
        ReDim w(xSections.Count - 1)
        'Simply supported member
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            R1 = (EndMoments(0) + EndMoments(1)) / L
            R2 = -R1
        Else
            Mf1 = -EndMoments(1)    'cantilever
            R1 = 0
        End If
        ' The simply supported expression is zero at x = 0 and x = L through its factors x and
        ' (x-L). With EndMoments(0) = 0 and EndMoments(1) = M it gives ML²/(16EI) at midspan. The
        ' cantilever term -EndMoments(1)x²/(2EI) has zero deflection and zero slope at the fixed
        ' end.
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                w(i) = -(R1 * (x + L) / 3 - EndMoments(0)) * (x - L) * x / 2 / EI
            Else
                w(i) = -EndMoments(1) * x ^ 2 / 2 / EI
            End If
        Next i
        'Distributed load
        For j = 0 To DistributedLoads.Count - 1
            q1 = DistributedLoads(j).q1
            x1 = DistributedLoads(j).x1
            q2 = DistributedLoads(j).q2
            x2 = DistributedLoads(j).x2

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                R1 = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                R2 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            Else
                Mf1 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                R1 = (q1 + q2) * (x2 - x1) / 2
            End If
            ' A simply supported member skips loads that end left of 0 or start beyond L. A
            ' cantilever only requires the load to end at or beyond 0.
            If x2 >= 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or x1 <= MyMember.Length) Then
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    ' The particular solution is evaluated at x1 and x2. C1z to C6z are then
                    ' chained so that w and its slope stay continuous at x1 and x2, with w = 0 at
                    ' x = 0 (C1z = 0) and at x = L (through C4z). Each constant uses the one
                    ' before it, so this order cannot change.
                    wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, w1, dw2)
                    C1z = 0
                    C2z = R1 * x1 ^ 3 / 3 + dw * x1 - w0
                    C3z = w1 + C2z - (-R2 * x2 ^ 3 / 3 + R2 * L * x2 ^ 2 / 2 + dw2 * x2)
                    C4z = -(-R2 * L ^ 3 / 3 + C3z) / L
                    C5z = C4z - (dw2 - R2 * x2 ^ 2 / 2 + R2 * L * x2)
                    C6z = dw + C5z + R1 * x1 ^ 2 / 2
                Else
                    ' C5z and C2z make the loaded zone match the root zone at x1, where deflection
                    ' and slope are zero at the fixed end. The second wDistributed call overwrites
                    ' w0 and dw with values at x2, so C4z and C3z must come after C5z and C2z.
                    wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
                    C5z = (-R1 * x1 ^ 2 - 2 * Mf1 * x1) / 2 - dw
                    C2z = (-R1 * x1 ^ 3 / 3 - Mf1 * x1 ^ 2) / 2 - (w0 + C5z * x1)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, w0, dw)
                    C4z = dw + C5z
                    C3z = w0 + C5z * x2 + C2z - C4z * x2
                End If
                For i = 0 To xSections.Count - 1
                    x = xSections(i)
                    ' A load shorter than 0.0001 adds nothing to w.
                    If Math.Abs(x1 - x2) > 0.0001 Then
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                            If x <= x1 Then
                                w(i) = w(i) + (-R1 * x ^ 3 / 6 + C6z * x + C1z) / EI
                            ElseIf x1 < x And x < x2 Then
                                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                                w(i) = w(i) + (w0 + C5z * x + C2z) / EI
                            ElseIf x >= x2 Then
                                w(i) = w(i) + (R2 * x ^ 3 / 6 - R2 * L * x ^ 2 / 2 + C4z * x + C3z) / EI
                            End If
                        Else
                            ' The root zone before x1 follows the fixing moment and shear only,
                            ' and starts with zero deflection and slope at x = 0.
                            If x <= x1 Then
                                w(i) = w(i) + (-R1 * x ^ 3 / 3 - Mf1 * x ^ 2) / 2 / EI
                            ElseIf x1 < x And x < x2 Then
                                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                                w(i) = w(i) + (w0 + C5z * x + C2z) / EI
                            ElseIf x >= x2 Then
                                ' Beyond x2 no moment acts on a cantilever, so the deflection
                                ' continues as a straight line with the slope and value it has at
                                ' x2.
                                w(i) = w(i) + (C4z * x + C3z) / EI
                            End If
                        End If
                    End If
                Next i
            End If
        Next j
        'Uniform load
        x1 = 0
        q1 = UniformLoad(MyMember)
        x2 = L
        q2 = q1

        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            R1 = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
            R2 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
            wDistributed(MyMember, q1, x1, q2, x2, x2, w1, dw2)
            C2z = R1 * x1 ^ 3 / 3 + dw * x1 - w0
            C3z = w1 + C2z - (-R2 * x2 ^ 3 / 3 + R2 * L * x2 ^ 2 / 2 + dw2 * x2)
            C4z = -(-R2 * L ^ 3 / 3 + C3z) / L
            C5z = C4z - (dw2 - R2 * x2 ^ 2 / 2 + R2 * L * x2)
        Else
            Mf1 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            R1 = (q1 + q2) * (x2 - x1) / 2
            wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
            ' With x1 = 0, wDistributed returns w = 0 and dw = 0 at x = 0, so C5z and C2z come out
            ' as zero.
            C5z = (R1 * x1 ^ 2 - 2 * Mf1 * x1) / 2 - dw
            C2z = (R1 * x1 ^ 3 / 3 - Mf1 * x1 ^ 2) / 2 - (w0 + C5z * x1)
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If Math.Abs(x1 - x2) > 0.0001 Then
                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    w(i) = w(i) + (w0 + C5z * x + C2z) / EI
                Else    'Cantilever
                    w(i) = w(i) + (w0 + C5z * x + C2z) / EI
                End If

            End If
        Next i

        'Concentrated loads
        For k = 0 To ConcentratedLoads.Count - 1
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                R1 = ConcentratedLoads(k).F * (L - ConcentratedLoads(k).x) / L
                R2 = ConcentratedLoads(k).F * ConcentratedLoads(k).x / L
            Else
                'Cantilever
                Mf1 = -ConcentratedLoads(k).F * ConcentratedLoads(k).x
                R1 = ConcentratedLoads(k).F
            End If
            ' Loads on a support (simply supported: x ≤ 0 or x ≥ L) or at the cantilever root (x ≤
            ' 0) are skipped, since they bend nothing.
            If ConcentratedLoads(k).x > 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or ConcentratedLoads(k).x < MyMember.Length) Then
                For i = 0 To xSections.Count - 1
                    x = xSections(i)
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                        ' For a simply supported member this is F·b·x(L²-b²-x²)/(6EIL), where b is
                        ' the distance from the load to the right support. Example: F = 10, L = 4,
                        ' load at 2, x = 2 gives 10·8·2·2/(24EI) = 13.33/EI, which equals
                        ' FL³/(48EI).
                        If x <= ConcentratedLoads(k).x Then
                            'deflection if force located before the x section
                            w(i) = w(i) + ConcentratedLoads(k).F * (L ^ 2 - (L - ConcentratedLoads(k).x) ^ 2 - x ^ 2) * (L - ConcentratedLoads(k).x) * x / 6 / EI / L
                        Else
                            'deflection if force located after the section
                            w(i) = w(i) + ConcentratedLoads(k).F * (L ^ 2 - (L - x) ^ 2 - ConcentratedLoads(k).x ^ 2) * (L - x) * ConcentratedLoads(k).x / 6 / EI / L
                        End If
                    Else    'Cantilever
                        ' For a cantilever this is Fx²(3a-x)/(6EI) up to the load, then a straight
                        ' line Fa²(3x-a)/(6EI). Example: F = 6 at a = 2 gives 16/EI at x = 2,
                        ' which equals Fa³/(3EI).
                        If x <= ConcentratedLoads(k).x Then
                            'deflection if force located before the x section
                            w(i) = w(i) + ConcentratedLoads(k).F * (3 * ConcentratedLoads(k).x - x) * x ^ 2 / 6 / EI
                        Else
                            'deflection if force located after the section
                            w(i) = w(i) + ConcentratedLoads(k).F * (3 * x - ConcentratedLoads(k).x) * ConcentratedLoads(k).x ^ 2 / 6 / EI
                        End If

                    End If
                Next i
            End If
        Next k

        'End values
        Wmax = w(0)
        xWmax = 0
        Wmin = w(0)
        xWmin = 0
        For i = 1 To xSections.Count - 1
            If w(i) > Wmax Then
                Wmax = w(i)
                xWmax = xSections(i)
            End If
            If w(i) < Wmin Then
                Wmin = w(i)
                xWmin = xSections(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Runs the same procedure as Deflections on the minor-axis inputs and writes w_zz and its
    ''' extremes. EI is the value the caller passes; the method does not choose a stiffness for
    ''' either axis. The end-moment pass assigns and all later passes add, as on the major axis.
    ''' </summary>
    Sub Deflections_zz(ByVal MyMember As cls_Member, ByVal EI As Double)
        'deflection calculation
        Dim L As Double = MyMember.Length
        Dim q1, q2, x1, x2, w0, w1, dw, dw2 As Double
        Dim R1, R2, Mf1 As Double
        Dim C1z, C2z, C3z, C4z, C5z, C6z As Double
        Dim x As Double
        ReDim w_zz(xSections.Count - 1)
        'Simply supported member
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            R1 = (EndMoments_zz(0) + EndMoments_zz(1)) / L
            R2 = -R1
        Else
            Mf1 = -EndMoments_zz(1)    'cantilever
            R1 = 0
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                w_zz(i) = -(R1 * (x + L) / 3 - EndMoments_zz(0)) * (x - L) * x / 2 / EI
            Else
                w_zz(i) = -EndMoments_zz(1) * x ^ 2 / 2 / EI
            End If
        Next i
        'Distributed load
        For j = 0 To DistributedLoads_zz.Count - 1
            q1 = DistributedLoads_zz(j).q1
            x1 = DistributedLoads_zz(j).x1
            q2 = DistributedLoads_zz(j).q2
            x2 = DistributedLoads_zz(j).x2

            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                R1 = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
                R2 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            Else
                Mf1 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
                R1 = (q1 + q2) * (x2 - x1) / 2
            End If
            ' Same load range test as the major axis, applied to DistributedLoads_zz.
            If x2 >= 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or x1 <= MyMember.Length) Then
                ' Same chained continuity constants, so their order cannot change.
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, w1, dw2)
                    C1z = 0
                    C2z = R1 * x1 ^ 3 / 3 + dw * x1 - w0
                    C3z = w1 + C2z - (-R2 * x2 ^ 3 / 3 + R2 * L * x2 ^ 2 / 2 + dw2 * x2)
                    C4z = -(-R2 * L ^ 3 / 3 + C3z) / L
                    C5z = C4z - (dw2 - R2 * x2 ^ 2 / 2 + R2 * L * x2)
                    C6z = dw + C5z + R1 * x1 ^ 2 / 2
                Else
                    wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
                    C5z = (-R1 * x1 ^ 2 - 2 * Mf1 * x1) / 2 - dw
                    C2z = (-R1 * x1 ^ 3 / 3 - Mf1 * x1 ^ 2) / 2 - (w0 + C5z * x1)
                    wDistributed(MyMember, q1, x1, q2, x2, x2, w0, dw)
                    C4z = dw + C5z
                    C3z = w0 + C5z * x2 + C2z - C4z * x2
                End If
                For i = 0 To xSections.Count - 1
                    x = xSections(i)
                    If Math.Abs(x1 - x2) > 0.0001 Then
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                            If x <= x1 Then
                                w_zz(i) = w_zz(i) + (-R1 * x ^ 3 / 6 + C6z * x + C1z) / EI
                            ElseIf x1 < x And x < x2 Then
                                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                                w_zz(i) = w_zz(i) + (w0 + C5z * x + C2z) / EI
                            ElseIf x >= x2 Then
                                w_zz(i) = w_zz(i) + (R2 * x ^ 3 / 6 - R2 * L * x ^ 2 / 2 + C4z * x + C3z) / EI
                            End If
                        Else
                            If x <= x1 Then
                                w_zz(i) = w_zz(i) + (-R1 * x ^ 3 / 3 - Mf1 * x ^ 2) / 2 / EI
                            ElseIf x1 < x And x < x2 Then
                                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                                w_zz(i) = w_zz(i) + (w0 + C5z * x + C2z) / EI
                            ElseIf x >= x2 Then
                                w_zz(i) = w_zz(i) + (C4z * x + C3z) / EI
                            End If
                        End If
                    End If
                Next i
            End If
        Next j
        'Uniform load
        x1 = 0
        ' The uniform minor-axis load comes from SurfaceLoad_zz through UniformLoad_zz.
        q1 = UniformLoad_zz(MyMember)
        x2 = L
        q2 = q1

        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            R1 = (q1 * (1 - (x1 + x2) / 2 / L) + (q2 - q1) / 2 * (1 - (x1 + 2 * x2) / 3 / L)) * (x2 - x1)
            R2 = (q1 * (x1 + x2) / 2 / L + (q2 - q1) * (x1 + 2 * x2) / 6 / L) * (x2 - x1)
            wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
            wDistributed(MyMember, q1, x1, q2, x2, x2, w1, dw2)
            C2z = R1 * x1 ^ 3 / 3 + dw * x1 - w0
            C3z = w1 + C2z - (-R2 * x2 ^ 3 / 3 + R2 * L * x2 ^ 2 / 2 + dw2 * x2)
            C4z = -(-R2 * L ^ 3 / 3 + C3z) / L
            C5z = C4z - (dw2 - R2 * x2 ^ 2 / 2 + R2 * L * x2)
        Else
            Mf1 = -(q1 * (x1 + x2) + (q2 - q1) * (x1 + 2 * x2) / 3) * (x2 - x1) / 2
            R1 = (q1 + q2) * (x2 - x1) / 2
            wDistributed(MyMember, q1, x1, q2, x2, x1, w0, dw)
            C5z = (R1 * x1 ^ 2 - 2 * Mf1 * x1) / 2 - dw
            C2z = (R1 * x1 ^ 3 / 3 - Mf1 * x1 ^ 2) / 2 - (w0 + C5z * x1)
        End If
        For i = 0 To xSections.Count - 1
            x = xSections(i)
            If Math.Abs(x1 - x2) > 0.0001 Then
                wDistributed(MyMember, q1, x1, q2, x2, x, w0, dw)
                If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                    w_zz(i) = w_zz(i) + (w0 + C5z * x + C2z) / EI
                Else    'Cantilever
                    w_zz(i) = w_zz(i) + (w0 + C5z * x + C2z) / EI
                End If

            End If
        Next i

        'Concentrated loads_zz
        For k = 0 To ConcentratedLoads_zz.Count - 1
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                R1 = ConcentratedLoads_zz(k).F * (L - ConcentratedLoads_zz(k).x) / L
                R2 = ConcentratedLoads_zz(k).F * ConcentratedLoads_zz(k).x / L
            Else
                'Cantilever
                Mf1 = -ConcentratedLoads_zz(k).F * ConcentratedLoads_zz(k).x
                R1 = ConcentratedLoads_zz(k).F
            End If
            ' Minor-axis concentrated loads on a support or at the cantilever root are skipped.
            If ConcentratedLoads_zz(k).x > 0 And (MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Or ConcentratedLoads_zz(k).x < MyMember.Length) Then
                For i = 0 To xSections.Count - 1
                    x = xSections(i)
                    If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then     'Simply supported member
                        If x <= ConcentratedLoads_zz(k).x Then
                            'deflection if force located before the x section
                            w_zz(i) = w_zz(i) + ConcentratedLoads_zz(k).F * (L ^ 2 - (L - ConcentratedLoads_zz(k).x) ^ 2 - x ^ 2) * (L - ConcentratedLoads_zz(k).x) * x / 6 / EI / L
                        Else
                            'deflection if force located after the section
                            w_zz(i) = w_zz(i) + ConcentratedLoads_zz(k).F * (L ^ 2 - (L - x) ^ 2 - ConcentratedLoads_zz(k).x ^ 2) * (L - x) * ConcentratedLoads_zz(k).x / 6 / EI / L
                        End If
                    Else    'Cantilever
                        If x <= ConcentratedLoads_zz(k).x Then
                            'deflection if force located before the x section
                            w_zz(i) = w_zz(i) + ConcentratedLoads_zz(k).F * (3 * ConcentratedLoads_zz(k).x - x) * x ^ 2 / 6 / EI
                        Else
                            'deflection if force located after the section
                            w_zz(i) = w_zz(i) + ConcentratedLoads_zz(k).F * (3 * x - ConcentratedLoads_zz(k).x) * ConcentratedLoads_zz(k).x ^ 2 / 6 / EI
                        End If

                    End If
                Next i
            End If
        Next k

        'End values
        Wmax_zz = w_zz(0)
        xWmax_zz = 0
        Wmin_zz = w_zz(0)
        xWmin_zz = 0
        For i = 1 To xSections.Count - 1
            If w_zz(i) > Wmax_zz Then
                Wmax_zz = w_zz(i)
                xWmax_zz = xSections(i)
            End If
            If w_zz(i) < Wmin_zz Then
                Wmin_zz = w_zz(i)
                xWmin_zz = xSections(i)
            End If
        Next i
    End Sub
#End Region
#Region "Public Functions"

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
    ''' Reads Wmax and Wmin from the last Deflections call. An all-zero deflection returns Positive
    ''' because the first test passes. Example: Wmax 3 and Wmin -1 return All.
    ''' </summary>
    Function DeflectionSign() As Enum_DeflectionSign
        'returns deflection sign
        If Wmax >= 0 AndAlso Wmin >= 0 Then Return Enum_DeflectionSign.Positive
        If Wmax <= 0 AndAlso Wmin <= 0 Then Return Enum_DeflectionSign.Negative
        Return Enum_DeflectionSign.All
    End Function

    ''' <summary>
    ''' The minor-axis version reads Wmax_zz and Wmin_zz from the last Deflections_zz call, with the
    ''' same rule for all-zero deflection.
    ''' </summary>
    Function DeflectionSign_zz() As Enum_DeflectionSign
        'returns deflection sign
        If Wmax_zz >= 0 AndAlso Wmin_zz >= 0 Then Return Enum_DeflectionSign.Positive
        If Wmax_zz <= 0 AndAlso Wmin_zz <= 0 Then Return Enum_DeflectionSign.Negative
        Return Enum_DeflectionSign.All
    End Function

#End Region
#Region "Private Functions"

    Private Sub ChargesEqui2ndOrdre(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase)
        'P-delta effects by equivalent loads method
        Dim L As Double = MyMember.Length
        Dim Noed As Double = AxialForce
        Dim Pcb(xSections.Count) As Double, dX As Double
        For i = 0 To xSections.Count - 1
            dX = xSections(i + 1) - xSections(i)
            Pcb(i) = (w(i + 1) - w(i)) / dX
        Next i
    End Sub

    ''' <summary>
    ''' A position is inserted only when it clears both neighbours by 0.01. Example: between 1.2 and
    ''' 1.3, the value 1.25 is inserted but 1.205 is not. Positions at or below 0, or at or beyond
    ''' the last section, never fit a gap. Exit For stops after one insert, so the list stays in
    ''' ascending order.
    ''' </summary>
    Private Sub AddSectionIntoListSections(ByVal xNew As Double)
        'Add a section into the list xSections
        'The new section is added only between two existing sections with a tolerance of 0.01 m
        For i = 1 To xSections.Count - 1
            If xSections(i - 1) + 0.01 <= xNew And xNew <= xSections(i) - 0.01 Then
                xSections.Insert(i, xNew) : Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Scales the deflections so the largest magnitude lies dCarac away from yRef; the negative
    ''' factor flips the sign. If every w is zero the factor stays -1 and all points sit on yRef. A
    ''' thick-pen line joins consecutive sections, so Deflections must have run first.
    ''' </summary>
    Private Sub ShowDisplacement(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowDisplacement As Boolean)
        'Displays deformation diagram
        Dim CoeffReducW As Double = -1
        Dim yW1, yW2 As Double

        'Deformation
        If lShowDisplacement Then
            If Math.Max(Math.Abs(Wmax), Math.Abs(Wmin)) > 0 Then CoeffReducW = -dCarac / Math.Max(Math.Abs(Wmax), Math.Abs(Wmin))
            Dim MyPen2 As Pen = New Pen(ColorDisplacement, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDisplacement)
            ' yW2 holds the first point so that each loop pass can move it into yW1 before
            ' computing the next point.
            yW1 = yRef : yW2 = yRef + CoeffReducW * w(0)
            For i = 1 To xSections.Count - 1
                yW1 = yW2
                yW2 = yRef + CoeffReducW * w(i)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yW1, xSections(i), yW2, MyParAff)
            Next i
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same negative scaling as the deflection, so the largest |MEd| lies dCarac from
    ''' yRef. It draws the moment line through the sections, a thin vertical from the baseline at
    ''' every section after the first, and closing verticals at the ends when the end moment is
    ''' nonzero. InternalForces must have run first.
    ''' </summary>
    Sub ShowDiagramMoment(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowMoment As Boolean)
        'Displays diagram moment
        Dim CoeffReducM As Double = -1
        Dim yM1, yM2 As Double


        If lShowMoment Then
            If Math.Max(Math.Abs(Mmax), Math.Abs(Mmin)) > 0 Then CoeffReducM = -dCarac / Math.Max(Math.Abs(Mmax), Math.Abs(Mmin))
            Dim MyPen2 As Pen = New Pen(ColorDiagramMoment, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDiagramMoment)
            yM1 = yRef : yM2 = yRef + CoeffReducM * MEd(0)
            ' A nonzero end moment at x = 0 needs a vertical from the baseline so the outline
            ' starts closed.
            If MEd(0) <> 0 Then AddLigne(MyGr, MyPen2, 0, yM1, 0, yM2, MyParAff)
            For i = 1 To xSections.Count - 1
                yM1 = yM2
                yM2 = yRef + CoeffReducM * MEd(i)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yM1, xSections(i), yM2, MyParAff)
                AddLigne(MyGr, MyPen1, xSections(i), yRef, xSections(i), yM2, MyParAff)
            Next i
            ' The closing vertical at the last section brings the outline back to yRef.
            If MEd(xSections.Count - 1) <> 0 Then AddLigne(MyGr, MyPen2, xSections(xSections.Count - 1), yM2, xSections(xSections.Count - 1), yRef, MyParAff)
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Unlike moment and deflection, shear is scaled by a positive factor, so it plots with the
    ''' opposite orientation. The line runs from the right side of one section to the left side of
    ''' the next, then jumps vertically at the section from left to right value. A concentrated load
    ''' therefore shows as a vertical step.
    ''' </summary>
    Sub ShowDiagramShear(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean)
        Dim CoeffReducV As Double
        Dim yV1, yV2 As Double
        'Diagramme d'effort tranchant
        If lShowShearForce Then
            ' If all shear values are zero the factor is 1, and everything is drawn on yRef.
            If Math.Max(Math.Abs(Vmax), Math.Abs(Vmin)) > 0 Then CoeffReducV = dCarac / Math.Max(Math.Abs(Vmax), Math.Abs(Vmin)) Else CoeffReducV = 1
            Dim MyPen2 As Pen = New Pen(ColorDiagramShear, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDiagramShear)
            ' The opening vertical at x = 0 uses the right-side value, because the left side there
            ' is forced to zero.
            If VEd(0, 1) <> 0 Then AddLigne(MyGr, MyPen2, 0, yRef, 0, yRef + CoeffReducV * VEd(0, 1), MyParAff)
            For i = 1 To xSections.Count - 1
                yV1 = yRef + CoeffReducV * VEd(i - 1, 1)
                yV2 = yRef + CoeffReducV * VEd(i, 0)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yV1, xSections(i), yV2, MyParAff)
                yV1 = yRef + CoeffReducV * VEd(i, 0)
                yV2 = yRef + CoeffReducV * VEd(i, 1)
                AddLigne(MyGr, MyPen2, xSections(i), yV1, xSections(i), yV2, MyParAff)
                AddLigne(MyGr, MyPen1, xSections(i), yRef, xSections(i), yV2, MyParAff)
            Next i
            ' The closing vertical at the last section uses the left-side value, because the right
            ' side there is forced to zero.
            If VEd(xSections.Count - 1, 0) <> 0 Then AddLigne(MyGr, MyPen2, xSections(xSections.Count - 1), yRef, xSections(xSections.Count - 1), yRef + CoeffReducV * VEd(xSections.Count - 1, 0), MyParAff)
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Minor-axis deflection drawing; it scales from Wmax_zz and Wmin_zz and needs Deflections_zz
    ''' first.
    ''' </summary>
    Sub ShowDisplacement_zz(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowDisplacement As Boolean)
        'Displays deformation diagram
        Dim CoeffReducW As Double = -1
        Dim yW1, yW2 As Double

        'Deformation
        If lShowDisplacement Then
            If Math.Max(Math.Abs(Wmax_zz), Math.Abs(Wmin_zz)) > 0 Then CoeffReducW = -dCarac / Math.Max(Math.Abs(Wmax_zz), Math.Abs(Wmin_zz))
            Dim MyPen2 As Pen = New Pen(ColorDisplacement, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDisplacement)
            yW1 = yRef : yW2 = yRef + CoeffReducW * w_zz(0)
            For i = 1 To xSections.Count - 1
                yW1 = yW2
                yW2 = yRef + CoeffReducW * w_zz(i)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yW1, xSections(i), yW2, MyParAff)
            Next i
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Minor-axis moment drawing, with the same negative scaling and closing verticals, reading
    ''' MEd_zz.
    ''' </summary>
    Sub ShowDiagramMoment_zz(ByVal MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowMoment As Boolean)
        'Displays diagram moment
        Dim CoeffReducM As Double = -1
        Dim yM1, yM2 As Double


        If lShowMoment Then
            If Math.Max(Math.Abs(Mmax_zz), Math.Abs(Mmin_zz)) > 0 Then CoeffReducM = -dCarac / Math.Max(Math.Abs(Mmax_zz), Math.Abs(Mmin_zz))
            Dim MyPen2 As Pen = New Pen(ColorDiagramMoment, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDiagramMoment)
            yM1 = yRef : yM2 = yRef + CoeffReducM * MEd_zz(0)
            If MEd_zz(0) <> 0 Then AddLigne(MyGr, MyPen2, 0, yM1, 0, yM2, MyParAff)
            For i = 1 To xSections.Count - 1
                yM1 = yM2
                yM2 = yRef + CoeffReducM * MEd_zz(i)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yM1, xSections(i), yM2, MyParAff)
                AddLigne(MyGr, MyPen1, xSections(i), yRef, xSections(i), yM2, MyParAff)
            Next i
            If MEd_zz(xSections.Count - 1) <> 0 Then AddLigne(MyGr, MyPen2, xSections(xSections.Count - 1), yM2, xSections(xSections.Count - 1), yRef, MyParAff)
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Minor-axis shear drawing, with the same positive scaling and left/right stepping, reading
    ''' VEd_zz.
    ''' </summary>
    Sub ShowDiagramShear_zz(ByRef MyGr As Graphics, ByVal MyParAff As strucAffichage, ByVal yRef As Double, ByVal dCarac As Double, ByVal lShowShearForce As Boolean)
        Dim CoeffReducV As Double
        Dim yV1, yV2 As Double
        'Diagramme d'effort tranchant
        If lShowShearForce Then
            If Math.Max(Math.Abs(Vmax_zz), Math.Abs(Vmin_zz)) > 0 Then CoeffReducV = dCarac / Math.Max(Math.Abs(Vmax_zz), Math.Abs(Vmin_zz)) Else CoeffReducV = 1
            Dim MyPen2 As Pen = New Pen(ColorDiagramShear, 2.0F)
            Dim MyPen1 As Pen = New Pen(ColorDiagramShear)
            If VEd_zz(0, 1) <> 0 Then AddLigne(MyGr, MyPen2, 0, yRef, 0, yRef + CoeffReducV * VEd_zz(0, 1), MyParAff)
            For i = 1 To xSections.Count - 1
                yV1 = yRef + CoeffReducV * VEd_zz(i - 1, 1)
                yV2 = yRef + CoeffReducV * VEd_zz(i, 0)
                AddLigne(MyGr, MyPen2, xSections(i - 1), yV1, xSections(i), yV2, MyParAff)
                yV1 = yRef + CoeffReducV * VEd_zz(i, 0)
                yV2 = yRef + CoeffReducV * VEd_zz(i, 1)
                AddLigne(MyGr, MyPen2, xSections(i), yV1, xSections(i), yV2, MyParAff)
                AddLigne(MyGr, MyPen1, xSections(i), yRef, xSections(i), yV2, MyParAff)
            Next i
            If VEd_zz(xSections.Count - 1, 0) <> 0 Then AddLigne(MyGr, MyPen2, xSections(xSections.Count - 1), yRef, xSections(xSections.Count - 1), yRef + CoeffReducV * VEd_zz(xSections.Count - 1, 0), MyParAff)
            MyPen1.Dispose()
            MyPen2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Examines only major-axis concentrated and distributed loads, and returns True when both
    ''' lists are empty. SurfaceLoad, end moments and all minor-axis loads are not examined, so a
    ''' case holding only those also returns True. The distributed loads are checked only after
    ''' every concentrated force has proved zero.
    ''' </summary>
    Function CheckIfNoVerticalForces() As Boolean
        'Returns true if all vertical forces defined in loadcase are equal to zero
        Dim Ctrl As Boolean = True
        If ConcentratedLoads.Count > 0 Then
            For i = 0 To ConcentratedLoads.Count - 1
                If ConcentratedLoads(i).F <> 0 Then
                    Ctrl = False : Exit For
                End If
            Next i
        End If
        If Ctrl Then
            If DistributedLoads.Count > 0 Then
                For p = 0 To DistributedLoads.Count - 1
                    If DistributedLoads(p).q1 <> 0 Or DistributedLoads(p).q2 <> 0 Then
                        Ctrl = False : Exit For
                    End If
                Next p
            End If
        End If
        Return Ctrl
    End Function
#End Region


End Class
