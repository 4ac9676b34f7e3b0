''' <summary>
''' Les deux solveurs remplacés (stubs/Solvers), appelés par les routines du programme.
''' </summary>
Public Class SolverTests

    Private Function IPE300() As cls_Section
        ' Built from plate dimensions in metres (0.3 deep, 0.15 wide, 10.7 mm flanges, 7.1 mm web)
        ' with a zero last argument.
        Return New cls_Section(enu_TypeOfProfile.Welded_Dimensions, "", "", 0.3, 0.15, 0.0107, 0.0071, 0)
    End Function

    <Fact>
    Public Sub TwoSpanBeamAboutZZ_GivesContinuousBeamResults()
        TestEnvironment.Prepare()
        Dim m As New cls_Member("T")
        m.Length = 10 : m.LeftWidth = 1 : m.RightWidth = 1
        m.LateralRestraints = New cls_LateralRestraints(10.0)
        ' The asserts below rely on this giving a middle support at x = 5, which splits the 10 m
        ' member into two 5 m spans.
        m.LateralRestraints.AddRestraints()
        Dim lc As New cls_LoadCase("LC1", "")
        lc.SurfaceLoad_zz = 10
        lc.SectionsDefinition(m)

        ElasticAnalysis2D_zz(m, IPE300(), lc, Nothing)

        ' The expected values are those of two equal 5 m spans under w = 10 kN/m: end reactions
        ' 3wL/8 = 18.75, middle reaction 10wL/8 = 62.5, support moment -wL²/8 = -31.25. REACT is
        ' read at k + 1, while MEd_zz is read at k.
        Dim k As Integer = lc.xSections.FindIndex(Function(x) Math.Abs(x - 5) < 0.000001)
        Assert.Equal(0, lc.Analyse2D.CodErr)
        Assert.Equal(18.75, lc.Total_RVL_zz, 6)
        Assert.Equal(18.75, lc.Total_RVR_zz, 6)
        Assert.Equal(62.5, lc.Analyse2D.OUT_NOEUDS.REACT(1, 2, k + 1), 6)
        Assert.Equal(-31.25, lc.MEd_zz(k), 6)
    End Sub

    <Fact>
    Public Sub UniformMoment_GivesTextbookCriticalMoment()
        TestEnvironment.Prepare()
        Dim m As New cls_Member("T")
        m.Length = 6
        m.LateralRestraints = New cls_LateralRestraints(6.0)
        Dim s As cls_Section = IPE300()
        Dim lc As New cls_LoadCase("LC1", "")
        lc.EndMoments(0) = -100 : lc.EndMoments(1) = 100
        lc.SectionsDefinition(m)
        lc.InternalForces(m)
        Dim err As Integer, msg As String = Nothing, mu As Double, mcr As Double

        CriticalMomentbyLTBeamN(m, s, lc, True, True, err, msg, mu, mcr)

        Dim E As Double = 210000000.0, L As Double = 6
        ' End moments of -100 and 100 give a uniform moment here, so the closed form with C1 = 1
        ' applies, and the ratio may differ from 1 by up to 2 %.
        Dim Expected As Double = Math.PI / L * Math.Sqrt(E * s.Izz * GSHEAR * s.It) * Math.Sqrt(1 + Math.PI ^ 2 * E * s.Iw / (L ^ 2 * GSHEAR * s.It))
        Assert.Equal(0, err)
        Assert.True(String.IsNullOrEmpty(msg))
        Assert.InRange(mcr / Expected, 0.98, 1.02)
    End Sub

End Class
