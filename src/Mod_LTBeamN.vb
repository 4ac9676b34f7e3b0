' Builds a lateral-torsional buckling model of one member for an external eigenvalue solver, runs
' it and returns the critical moment. The model comes from the member's section, its lateral
' restraints and one load case, and can also be written out as a text file.
' CriticalMomentbyLTBeamN fills the solver's structures in this order: material, elements, nodes,
' eccentric loads, internal forces and resolution settings. Each value is converted with the
' kForceUnits/kLengthUnits factors for cm before the solver reads back the first eigenvalue.
' SaveModelLTB takes an already filled model and writes it block by block, using the small
' formatting helpers at the end of the module. All model arrays are used from index 1, and there
' is one more node than there are elements.
Imports Elnevik_LTBN_A3C

Module Mod_LTBeamN
    ''' <summary>
    ''' Marks a continuous element end in the element arrays. At nodes the same -1 value marks a
    ''' restrained degree of freedom, while 0 leaves it free.
    ''' </summary>
    Private Const SECTIONCONTINUE As Double = -1.0
    Private Const NOEUDLIBRE As Double = 0.0
    Private Const NOEUDMAINTENU As Double = -1.0
    ''' <summary>
    ''' Upper bound on the number of straight pieces a varying distributed load is cut into.
    ''' </summary>
    Private Const NBSEGLOADS As Integer = 10
    Private Const TOLERANCELTB As Double = 0.001

    Private Const SigneN As Double = -1.0 'Selon LTBeamN = excentricité positive (limitation dans LTB avec titre écart signe)

    ''' <summary>
    ''' Calcul du moment critique élastique par LTBeamN
    ''' </summary>
    ''' <param name="MyMember">Barre dont il faut vérifier le déversement</param>
    ''' <param name="MySection">Section associée à la barre</param>
    ''' <param name="MyLoadCase">Cas de charge associé à la barre, et dont on extrait
    ''' la section, le moment et les efforts concentrés et répartis</param>
    ''' <param name="lNoAxialForce">Oter ou non l'effort normal de la résolution (si False, calcul DETERMINNT)</param>
    ''' <param name="lNoIntermediateRestraints">Oter ou non les appuis latéraux intermédiaires de la résolution (si False, calcul DETERMINNT)</param>
    ''' <param name="CodErr">Code erreur renvoyée par le solver</param>
    ''' <param name="TextErr">Texte d'erreur renvoyée par le solver</param>
    ''' <param name="MuiCr">Facteur multiplicatif (Mcr(réel)=Mcr.MuiCr)</param>
    ''' <param name="Mcr">Moment M1 critique</param>
    Public Sub CriticalMomentbyLTBeamN(ByVal MyMember As cls_Member, ByVal MySection As cls_Section, ByVal MyLoadCase As cls_LoadCase,
                                       ByVal lNoAxialForce As Boolean, ByVal lNoIntermediateRestraints As Boolean,
                                       ByRef CodErr As Integer, ByRef TextErr As String, ByRef MuiCr As Double, ByRef Mcr As Double)
        'LTBN solver
        Dim myLTB As New cls_LTBeamN
        With myLTB.MATERIAU
            ' The moduli are fixed values scaled by force over length squared, so they match the
            ' cm-based units used for every other solver input.
            .E = CType(2.1 * 10 ^ 8 * kForceUnits(Enum_LengthUnits.cm) / kLengthUnits(Enum_LengthUnits.cm) ^ 2, Single)
            .G = CType(GSHEAR * kForceUnits(Enum_LengthUnits.cm) / kLengthUnits(Enum_LengthUnits.cm) ^ 2, Single)
        End With
        Dim i As Integer
        With myLTB.BARRES
            ' One element per gap between consecutive sections of the load case. For example,
            ' sections at x = 0, 2 and 5 give NBELEM = 2, with element i spanning section i-1 to
            ' section i.
            .NBELEM = CType(MyLoadCase.xSections.Count - 1, Short)
            ' Arrays are sized 0..NBELEM and filled from 1, so slot 0 is never set. The taper
            ' properties (IPSI, IWPSI, IPSIY and the like) are only dimensioned here, so they keep
            ' their default zero.
            ReDim .LONGPROJ(.NBELEM), .RYZ(.NBELEM), .IZ(.NBELEM), .IT(.NBELEM), .IW(.NBELEM), .BETAZ(.NBELEM), .ZCG(.NBELEM), .KT1(.NBELEM), .KVP1(.NBELEM), .KTP1(.NBELEM),
                .TAPEREFFECT(.NBELEM), .IPSI(.NBELEM), .IWPSI(.NBELEM), .IPSIY(.NBELEM), .IZZX2(.NBELEM), .IZ2ZX(.NBELEM), .IY(.NBELEM), .IZX(.NBELEM), .IZX2(.NBELEM), .IZZX(.NBELEM), .AIRE(.NBELEM), .AIREV(.NBELEM)
            For i = 1 To .NBELEM
                ' Projected length of element i in cm. With sections 0, 2 and 5, the element
                ' lengths are 2 and 3 model units, each times the length factor.
                .LONGPROJ(i) = CType((MyLoadCase.xSections.Item(i) - MyLoadCase.xSections.Item(i - 1)) * kLengthUnits(Enum_LengthUnits.cm), Single)
                ' Every element gets the same section properties, so the member is modelled as
                ' prismatic, whatever the number of load-case sections.
                .RYZ(i) = CType(MySection.ryz * kLengthUnits(Enum_LengthUnits.cm), Single)
                .IT(i) = CType(MySection.It * kLengthUnits(Enum_LengthUnits.cm) ^ 4, Single)
                .IZ(i) = CType(MySection.Izz * kLengthUnits(Enum_LengthUnits.cm) ^ 4, Single)
                .IW(i) = CType(MySection.Iw * kLengthUnits(Enum_LengthUnits.cm) ^ 6, Single)
                .BETAZ(i) = CType(MySection.betaz * kLengthUnits(Enum_LengthUnits.cm), Single)
                .ZCG(i) = CType(MySection.zS * kLengthUnits(Enum_LengthUnits.cm), Single)
                ' Both element ends are joined continuously for torsion, lateral rotation and
                ' warping, so the elements act as one beam and releases occur only at nodes.
                .KT1(i) = SECTIONCONTINUE
                .KVP1(i) = SECTIONCONTINUE
                .KTP1(i) = SECTIONCONTINUE
                .TAPEREFFECT(i) = False
            Next i
        End With
        With myLTB.NOEUDS
            ' Node i lies at load-case section i-1, which gives NBELEM+1 nodes, again filled from
            ' index 1.
            ReDim .ZN(myLTB.BARRES.NBELEM + 1), .RV(myLTB.BARRES.NBELEM + 1), .RT(myLTB.BARRES.NBELEM + 1), .RVP(myLTB.BARRES.NBELEM + 1), .RTP(myLTB.BARRES.NBELEM + 1),
        .ZRC(myLTB.BARRES.NBELEM + 1)

            ' Every node starts fully free with its restraint at the node height. A node keeps
            ' those values unless a restraint below overrides them.
            For i = 1 To myLTB.BARRES.NBELEM + 1
                .ZN(i) = 0
                .RV(i) = 0
                .RT(i) = 0
                .RVP(i) = 0
                .RTP(i) = 0
                ' A continuous lateral restraint fixes lateral displacement and twist at every
                ' node, and ignores the restraint list.
                If MyMember.LateralRestraints.IsContinue Then
                    .RV(i) = SECTIONCONTINUE
                    .RT(i) = SECTIONCONTINUE
                    .ZRC(i) = 0
                Else
                    Dim j As Integer
                    ' A node takes the first restraint whose x lies within 1e-5 of the node x, and
                    ' both x values are compared before unit conversion. The first and last
                    ' restraints always count. Intermediate ones are skipped when
                    ' lNoIntermediateRestraints is True, which leaves those nodes free.
                    For j = 0 To MyMember.LateralRestraints.xSections.Count - 1
                        'Noeud en j-ème position de l'appui latéral
                        If (j = 0 OrElse j = MyMember.LateralRestraints.xSections.Count - 1 OrElse Not lNoIntermediateRestraints) AndAlso
                                Math.Abs(MyMember.LateralRestraints.xSections(j).x - MyLoadCase.xSections.Item(i - 1)) <= 0.00001 Then
                            ' Both flanges restrained fixes displacement and twist at the node
                            ' height. A single restrained flange fixes only the lateral
                            ' displacement, applied half the total height above or below the node,
                            ' and the twist stays free.
                            Select Case MyMember.LateralRestraints.xSections(j).RestrainedFlanges
                                Case enu_RestrainedFlanges.Both
                                    .RV(i) = SECTIONCONTINUE
                                    .RT(i) = SECTIONCONTINUE
                                    .ZRC(i) = 0
                                Case enu_RestrainedFlanges.Superior
                                    ' In a fire calculation a one-flange restraint is ignored, so
                                    ' the node stays free. A restraint on both flanges still
                                    ' applies.
                                    If MyMember.Fire.lCalculation Then
                                        'Tous les éléments sont libres
                                    Else
                                        .RV(i) = SECTIONCONTINUE
                                        .ZRC(i) = CType(MySection.Htotal() / 2 * kLengthUnits(Enum_LengthUnits.cm), Single)
                                    End If
                                Case enu_RestrainedFlanges.Inferior
                                    If MyMember.Fire.lCalculation Then
                                        'Tous les éléments sont libres
                                    Else
                                        .RV(i) = SECTIONCONTINUE
                                        .ZRC(i) = CType(-MySection.Htotal() / 2 * kLengthUnits(Enum_LengthUnits.cm), Single)
                                    End If
                            End Select
                            ' Stops at the first matching restraint, so a duplicate restraint at
                            ' the same x has no effect.
                            Exit For
                        End If
                    Next
                End If
            Next i
        End With

        ' Height of the load point above the centroid, in model units: 0 at the centre, and plus
        ' or minus half the total height at the top or bottom flange.
        Dim h As Double
        With myLTB.CHARGESEXCENTREES
            ' Counter and arrays start at 0 with one unused slot. Each kept load then grows them
            ' by one through ReDim Preserve, so entries run from 1 to NFZ.
            .NFZ = 0 : ReDim .XLFZ(.NFZ), .FZ(.NFZ), .ZFZC(.NFZ)
            For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
                Select Case MyLoadCase.ConcentratedLoads.Item(i).LoadApplicationPoint
                    Case enu_LoadApplicationPoint.CentreG : h = 0.0
                    Case enu_LoadApplicationPoint.SupFlange : h = MySection.Htotal / 2
                    Case enu_LoadApplicationPoint.InfFlange : h = -MySection.Htotal / 2
                End Select
                ' Only loads with a height offset are passed to the solver as eccentric loads. A
                ' load at the centre adds no entry here and reaches the solver only through the
                ' moments given further down.
                If Math.Abs(h) > 0.00001 Then
                    .NFZ = CType(.NFZ + 1, Short)
                    ReDim Preserve .XLFZ(.NFZ), .FZ(.NFZ), .ZFZC(.NFZ)
                    .XLFZ(.NFZ) = CType(MyLoadCase.ConcentratedLoads.Item(i).x * kLengthUnits(Enum_LengthUnits.cm), Single)
                    ' SigneN flips the sign. A load F = 5 becomes FZ = -5 times the force factor.
                    .FZ(.NFZ) = CType(SigneN * MyLoadCase.ConcentratedLoads.Item(i).F * kForceUnits(Enum_LengthUnits.cm), Single)
                    .ZFZC(.NFZ) = CType(h * kLengthUnits(Enum_LengthUnits.cm), Single)
                End If
            Next i

            ' Distributed loads follow the same growth scheme as point loads, with entries from 1
            ' to NQZ.
            .NQZ = 0 : ReDim .XLQZ1(.NQZ), .QZ1(.NQZ), .XLQZ2(.NQZ), .QZ2(.NQZ), .ZQZC(.NQZ)
            For i = 0 To MyLoadCase.DistributedLoads.Count - 1
                Select Case MyLoadCase.DistributedLoads.Item(i).LoadApplicationPoint
                    Case enu_LoadApplicationPoint.CentreG : h = 0.0
                    Case enu_LoadApplicationPoint.SupFlange : h = MySection.Htotal / 2
                    Case enu_LoadApplicationPoint.InfFlange : h = -MySection.Htotal / 2
                End Select
                ' A distributed load is kept only when it is eccentric and covers at least 1 % of
                ' the member length. On a 10 m member, a load spanning 0.05 m is dropped.
                If Math.Abs(h) > 0.00001 AndAlso
                        MyLoadCase.DistributedLoads(i).x2 - MyLoadCase.DistributedLoads(i).x1 >= MyMember.Length / 100 Then
                    Dim seg As Integer
                    ' A uniform load needs only one piece. A varying load is cut into trunc(span ×
                    ' 100 / length) pieces, capped at NBSEGLOADS. A span of 0.35 on length 10
                    ' gives 3 pieces, and a span of 5 gives 50, which is capped to 10.
                    If IsEqual(MyLoadCase.DistributedLoads.Item(i).q1, MyLoadCase.DistributedLoads.Item(i).q2) Then
                        seg = 1
                    Else
                        seg = CType(Math.Min(Math.Truncate((MyLoadCase.DistributedLoads.Item(i).x2 - MyLoadCase.DistributedLoads.Item(i).x1) * 100 / MyMember.Length), NBSEGLOADS), Integer)
                    End If
                    For j As Integer = 1 To seg
                        .NQZ = CType(.NQZ + 1, Short)
                        ReDim Preserve .XLQZ1(.NQZ), .QZ1(.NQZ), .XLQZ2(.NQZ), .QZ2(.NQZ), .ZQZC(.NQZ)
                        ' Each piece runs from fraction (j-1)/seg to j/seg of the span, and its
                        ' end intensities are interpolated linearly between q1 and q2. With q1 =
                        ' 2, q2 = 8 and 3 pieces, piece 2 goes from 4 to 6 before the sign and
                        ' unit factors.
                        .XLQZ1(.NQZ) = CType((MyLoadCase.DistributedLoads.Item(i).x1 + (MyLoadCase.DistributedLoads.Item(i).x2 - MyLoadCase.DistributedLoads.Item(i).x1) * (j - 1) / seg) * kLengthUnits(Enum_LengthUnits.cm), Single)
                        .QZ1(.NQZ) = CType(SigneN * (MyLoadCase.DistributedLoads.Item(i).q1 + (MyLoadCase.DistributedLoads.Item(i).q2 - MyLoadCase.DistributedLoads.Item(i).q1) * (j - 1) / seg) * kForceUnits(Enum_LengthUnits.cm) / kLengthUnits(Enum_LengthUnits.cm), Single)
                        .XLQZ2(.NQZ) = CType((MyLoadCase.DistributedLoads.Item(i).x1 + (MyLoadCase.DistributedLoads.Item(i).x2 - MyLoadCase.DistributedLoads.Item(i).x1) * j / seg) * kLengthUnits(Enum_LengthUnits.cm), Single)
                        .QZ2(.NQZ) = CType(SigneN * (MyLoadCase.DistributedLoads.Item(i).q1 + (MyLoadCase.DistributedLoads.Item(i).q2 - MyLoadCase.DistributedLoads.Item(i).q1) * j / seg) * kForceUnits(Enum_LengthUnits.cm) / kLengthUnits(Enum_LengthUnits.cm), Single)
                        .ZQZC(.NQZ) = CType(h * kLengthUnits(Enum_LengthUnits.cm), Single)
                    Next j
                End If
            Next i
        End With
        With myLTB.SOLLICITATIONS
            ' Element i takes the design moment at its left and right sections, in force times
            ' length units. The arrays keep slot 0 unused, like the element arrays.
            ReDim .MY1(myLTB.BARRES.NBELEM), .MY2(myLTB.BARRES.NBELEM), .FN(myLTB.BARRES.NBELEM)
            For i = 1 To myLTB.BARRES.NBELEM
                .MY1(i) = CType(MyLoadCase.MEd(i - 1) * kForceUnits(Enum_LengthUnits.cm) * kLengthUnits(Enum_LengthUnits.cm), Single)
                .MY2(i) = CType(MyLoadCase.MEd(i) * kForceUnits(Enum_LengthUnits.cm) * kLengthUnits(Enum_LengthUnits.cm), Single)
                ' Axial force is passed only when it is positive and not excluded. Otherwise FN
                ' stays 0 from the ReDim, and moments alone drive the buckling.
                If Not lNoAxialForce AndAlso MyLoadCase.AxialForce > 0 Then
                    .FN(i) = CType(SigneN * MyLoadCase.AxialForce * kForceUnits(Enum_LengthUnits.cm), Single)
                End If
            Next i
            ' Neither the moment nor the axial force is marked as blocked, so both are given to
            ' the solver unchanged.
            .FNBLOCKED = False
            .MYBLOCKED = False
        End With
        'Résolution
        With myLTB.RESOLUTION
            ' Asks for one eigenvalue, the lowest critical multiplier, without eigenvectors.
            .NBVALP = 1
            .TOLERANCE = 0.00001
            .NOVECTP = True
            ' The solver reports progress and messages through two text boxes on the main form, so
            ' the main form must exist when this runs.
            .TXT_PROGRESS = frm_MAIN.txt_TagLTB
            .TXT_RECEPTEUR = frm_MAIN.txt_FortranVB
            .MATRIXINDEX = 1
        End With
        Dim solver As New ELNEVIK.LTBN_Solver
        With myLTB
            ' The solver reads all the structures filled above and writes into RESULTATS. Its
            ' return code is passed back as is, and the results below are read without looking at
            ' it, so callers must check CodErr before using MuiCr or Mcr.
            CodErr = solver.Exec(.MATERIAU, .BARRES, .NOEUDS, .SOLLICITATIONS, .CHARGESEXCENTREES, .RESOLUTION, .RESULTATS)
            TextErr = .RESULTATS.TEXTERROR
            MuiCr = .RESULTATS.VALP(1)
            ' The critical moment is the largest moment in the model times the first eigenvalue,
            ' converted back to model units. For example, a maximum of 5000 with VALP(1) = 2.4
            ' gives 12000 before the unit factors, and the sign is dropped.
            Mcr = Math.Abs(.RESULTATS.MOMMAXDANCM * .RESULTATS.VALP(1) / kForceUnits(Enum_LengthUnits.cm) / kLengthUnits(Enum_LengthUnits.cm))
        End With
        solver = Nothing

    End Sub

    ''' <summary>
    ''' Writes an already filled model to a text file. Each section opens with a #NAME line and
    ''' closes with #ENDBLOC, and lines starting with $ are headings or labels for the value on the
    ''' next line.
    ''' </summary>
    Public Sub SaveModelLTB(ByVal FileName As String, ByVal MyAnalyseLTB As cls_LTBeamN)
        Dim Lignes As New List(Of String)
        Dim bord As String = "$ LTBeamN - DATA FOR LTB ANALYSIS $" : Dim str As String = "$"
        Dim i As Object = -1
        ' The loop adds bord.Length-2 equals signs, so with the two $ signs the frame line is
        ' exactly as long as the title line.
        For i = 0 To bord.Length - 3
            str &= "="
        Next
        str &= "$" : Lignes.Add(str) : Lignes.Add(bord) : Lignes.Add(str)
        Lignes.Add(String.Empty) : Lignes.Add(String.Empty)
        Lignes.Add("#GENERAL") : Lignes.Add(String.Empty)

        Lignes.Add("$YOUNG MODULUS") : Lignes.Add(RealNumberFormat(MyAnalyseLTB.MATERIAU.E)) : Lignes.Add(String.Empty)
        Lignes.Add("$SHEAR MODULUS") : Lignes.Add(RealFormat(MyAnalyseLTB.MATERIAU.G)) : Lignes.Add(String.Empty)
        Lignes.Add("$ELEMENTS NUMBER") : Lignes.Add(CStr(MyAnalyseLTB.BARRES.NBELEM))

        With MyAnalyseLTB
            ' Only the tolerance is written here. Unlike the eigenvector flag just below, it does
            ' not come from the model.
            Lignes.Add(String.Empty) : Lignes.Add("$CALCULATION TOLERANCE") : Lignes.Add(0.00001) : Lignes.Add(String.Empty)
            Lignes.Add("$EIGENVECTORS CALCULATION (YES OR NO)")
            If .RESOLUTION.NOVECTP Then
                Lignes.Add("NO") : Lignes.Add(String.Empty)
            Else
                Lignes.Add("YES") : Lignes.Add(String.Empty)
            End If
            ' The units are declared as daN and cm because the model values are written as they
            ' are, with no conversion.
            Lignes.Add("$FORCE UNIT") : Lignes.Add("DAN") : Lignes.Add(String.Empty)
            Lignes.Add("$LENGTH UNIT") : Lignes.Add("CM")
        End With
        Lignes.Add(String.Empty) : Lignes.Add("#ENDBLOC")

        Lignes.Add(String.Empty) : Lignes.Add(String.Empty) : Lignes.Add("#NODES")
        Lignes.Add(String.Empty)
        Lignes.Add(" $=============================================================================")
        Lignes.Add(" $ ZN        - VERTICAL POSITION OF THE NODE")
        Lignes.Add(" $ ZRES      - VERTICAL POSITION OF THE RESTRAINT (FROM THE NODE)")
        Lignes.Add(" $ KV        - RESTRAINT CONDITION ON THE LATERAL DISPLACEMENT (V)")
        Lignes.Add(" $ KV'       - RESTRAINT CONDITION ON THE ROTATION ABOUT THE Z-AXIS (V')")
        Lignes.Add(" $ KTHETA    - RESTRAINT CONDITION ON THE ROTATION ABOUT THE X-AXIS (THETA)")
        Lignes.Add(" $ KTHETA'   - RESTRAINT CONDITION ON THE WARPING (THETA')")
        Lignes.Add(" $=============================================================================")
        Lignes.Add(String.Empty)
        ' The header row uses the same FormatASCII calls as the data rows below it, so labels and
        ' values are formatted the same way.
        Lignes.Add("$" & FormatASCII("NODE") & FormatASCII("ZN") & FormatASCII("ZRES") & FormatASCII("KV") & FormatASCII("KV'") & FormatASCII("KTHETA") & FormatASCII("KTHETA'"))
        ' One row per node, 1 to NBELEM+1, in the same order as the header columns: ZN, ZRC, RV,
        ' RVP, RT, RTP.
        For i = 1 To MyAnalyseLTB.BARRES.NBELEM + 1
            str = " " & FormatASCII(i)
            With MyAnalyseLTB
                str &= FormatASCII(GetStringInUnit(.NOEUDS.ZN(i)))
                str &= FormatASCII(GetStringInUnit(.NOEUDS.ZRC(i)))
                str &= FormatASCII(GetStringInUnit(.NOEUDS.RV(i)))
                str &= FormatASCII(GetStringInUnit(.NOEUDS.RVP(i)))
                str &= FormatASCII(GetStringInUnit(.NOEUDS.RT(i)))
                str &= FormatASCII(GetStringInUnit(.NOEUDS.RTP(i)))
            End With
            Lignes.Add(str)
        Next i
        Lignes.Add("#ENDBLOC") : Lignes.Add(String.Empty) : Lignes.Add(String.Empty)

        Lignes.Add("#ELEMENTS") : Lignes.Add(String.Empty)
        Lignes.Add(" $==============================================================================================================")
        Lignes.Add(" $ LEFT END OF THE ELEMENT I-TH  : NODE I")
        Lignes.Add(" $ RIGHT END OF THE ELEMENT I-TH : NODE I+1")
        Lignes.Add(" $ LENGTH    - PROJECTED ELEMENT LENGTH")
        Lignes.Add(" $ RZY       - RADIUS OF GYRATION")
        Lignes.Add(" $ IT        - TORSIONAL CONSTANT")
        Lignes.Add(" $ IZ        - INERTIA MODULUS ABOUT THE WEAK AXIS Z-Z")
        Lignes.Add(" $ IW        - WARPING CONSTANT")
        Lignes.Add(" $ BETAZ     - WAGNER FACTOR")
        Lignes.Add(" $ ZS        - VERTICAL POSITION OF THE SHEAR CENTRE (FROM THE GRAVITY CENTRE)")
        Lignes.Add(" $ KTHETA(L) - RELAXATION CONDITION (FOR THE LEFT END OF THE ELEMENT) ON THE ROTATION ABOUT THE X AXIS (THETA)")
        Lignes.Add(" $               KTHETA = -1 : CONTINUOUS")
        Lignes.Add(" $               KTHETA = 0  : RELAXED")
        Lignes.Add(" $               KTHETA > 0  : SPRING")
        Lignes.Add(" $ KV'(L)    - RELAXATION CONDITION (FOR THE LEFT END OF THE ELEMENT) ON THE ROTATION ABOUT THE Z AXIS (V')")
        Lignes.Add(" $               KV' = -1 : CONTINUOUS")
        Lignes.Add(" $               KV' = 0  : RELAXED")
        Lignes.Add(" $               KV' > 0  : SPRING")
        Lignes.Add(" $ KTHETA'(L)- RELAXATION CONDITION (FOR THE LEFT END OF THE ELEMENT) ON THE WARPING (THETA')")
        Lignes.Add(" $               KTHETA' = -1 : CONTINUOUS")
        Lignes.Add(" $               KTHETA' = 0  : RELAXED")
        Lignes.Add(" $               KTHETA' > 0  : SPRING")
        Lignes.Add(" $ IPSI      - WARPING PROPERTY ADDED WHEN THE TAPER EFFECT IS TAKEN INTO ACCOUNT")
        Lignes.Add(" $ IWPSI     - WARPING PROPERTY ADDED WHEN THE TAPER EFFECT IS TAKEN INTO ACCOUNT")
        Lignes.Add(" $ IPSIY     - WARPING PROPERTY ADDED WHEN THE TAPER EFFECT IS TAKEN INTO ACCOUNT")
        Lignes.Add(" $==============================================================================================================")
        Lignes.Add(String.Empty)
        Lignes.Add("$" & FormatASCII("ELEMENT") & FormatASCII("LENGTH") & FormatASCII("RYZ") & FormatASCII("IT") & FormatASCII("IZ") & FormatASCII("IW") & FormatASCII("BETAZ") & FormatASCII("ZS") & FormatASCII("KTHETA(L)") & FormatASCII("KV'(L)") & FormatASCII("KTHETA'(L)") & FormatASCII("IPSI") & FormatASCII("IWPSI") & FormatASCII("IPSIY"))

        ' One row per element, giving section properties, end releases and taper properties in the
        ' order of the header.
        For i = 1 To MyAnalyseLTB.BARRES.NBELEM
            str = " " & FormatASCII(i)
            With MyAnalyseLTB
                str &= FormatASCII(GetStringInUnit(.BARRES.LONGPROJ(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.RYZ(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IT(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IZ(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IW(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.BETAZ(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.ZCG(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.KT1(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.KVP1(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.KTP1(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IPSI(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IWPSI(i)))
                str &= FormatASCII(GetStringInUnit(.BARRES.IPSIY(i)))
            End With
            Lignes.Add(str)
        Next i
        Lignes.Add("#ENDBLOC") : Lignes.Add(String.Empty) : Lignes.Add(String.Empty)



        With MyAnalyseLTB
            'CHARGES EXCENTREES
            Lignes.Add("#ECCENTRIC POINT LOADS") : Lignes.Add(String.Empty)
            ' With no eccentric point loads, only the count 0 is written and the loop below writes
            ' no rows, so the block is still well formed.
            If .CHARGESEXCENTREES.NFZ > 0 Then
                Lignes.Add(" $==============================================================================")
                Lignes.Add(" $ X         - HORIZONTAL POSITION OF THE LOAD FROM THE LEFT END OF THE ELEMENT")
                Lignes.Add(" $ FZ        - VALUE OF THE LOAD")
                Lignes.Add(" $ Z         - VERTICAL POSITION OF THE LOAD FROM THE SHEAR CENTRE")
                Lignes.Add(" $==============================================================================")
                Lignes.Add(String.Empty)
                Lignes.Add("$LOADS NUMBER") : Lignes.Add(RealFormat(.CHARGESEXCENTREES.NFZ)) : Lignes.Add(String.Empty)
                Lignes.Add("$" & FormatASCII("LOAD") & FormatASCII("X") & FormatASCII("FZ") & FormatASCII("Z"))
            Else
                Lignes.Add("$LOADS NUMBER") : Lignes.Add(RealFormat(.CHARGESEXCENTREES.NFZ))
            End If
            ' Loads are numbered from 1 in the order they were added, including the pieces that
            ' come from split distributed loads.
            For i = 1 To .CHARGESEXCENTREES.NFZ
                str = " " & FormatASCII(i)
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.XLFZ(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.FZ(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.ZFZC(i)))
                Lignes.Add(str)
            Next i
            Lignes.Add("#ENDBLOC") : Lignes.Add(String.Empty) : Lignes.Add(String.Empty)

            'CHARGES REPARTIES
            Lignes.Add("#ECCENTRIC DISTRIBUTED LOADS") : Lignes.Add(String.Empty)
            ' Same layout as the point loads. Each row holds one piece of a distributed load, with
            ' its start and end positions and intensities.
            If .CHARGESEXCENTREES.NQZ > 0 Then
                Lignes.Add(" $=======================================================================================")
                Lignes.Add(" $ X1, X2    - HORIZONTAL POSITIONS OF THE LOAD FROM THE LEFT END OF THE ELEMENT")
                Lignes.Add(" $ Z         - VERTICAL POSITION (LEFT AND RIGHT ENDS) OF THE LOAD FROM THE SHEAR CENTRE")
                Lignes.Add(" $ QZ1, QZ2  - VALUE AT THE LEFT AND THE RIGHT ENDS OF THE LOAD")
                Lignes.Add(" $=======================================================================================")
                Lignes.Add(String.Empty)
                Lignes.Add("$LOADS NUMBER") : Lignes.Add(RealFormat(.CHARGESEXCENTREES.NQZ)) : Lignes.Add(String.Empty)
                Lignes.Add("$" & FormatASCII("LOAD") & FormatASCII("X1") & FormatASCII("QZ1") & FormatASCII("X2") & FormatASCII("QZ2") & FormatASCII("Z"))
            Else
                Lignes.Add("$LOADS NUMBER") : Lignes.Add(RealFormat(.CHARGESEXCENTREES.NQZ))
            End If
            For i = 1 To .CHARGESEXCENTREES.NQZ
                str = " " & FormatASCII(i)
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.XLQZ1(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.QZ1(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.XLQZ2(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.QZ2(i)))
                str &= FormatASCII(GetStringInUnit(.CHARGESEXCENTREES.ZQZC(i)))
                Lignes.Add(str)
            Next i
            Lignes.Add("#ENDBLOC") : Lignes.Add(String.Empty) : Lignes.Add(String.Empty)

            'SOLLICITATIONS
            Lignes.Add("#INTERNAL FORCES") : Lignes.Add(String.Empty)
            Lignes.Add(" $=======================================================")
            Lignes.Add(" $ M1, M2    - BENDING MOMENT AT THE LEFT AND RIGHT ENDS")
            Lignes.Add(" $ N         - CONSTANT NORMAL FORCE")
            Lignes.Add(" $=======================================================")
            Lignes.Add(String.Empty)
            ' The blocked flags are written as YES or NO, mirroring what CriticalMomentbyLTBeamN
            ' set.
            Lignes.Add("$MOMENT BLOCKED (YES OR NO)")
            If .SOLLICITATIONS.MYBLOCKED Then
                Lignes.Add("YES")
            Else
                Lignes.Add("NO")
            End If
            Lignes.Add(String.Empty)
            Lignes.Add("$AXIAL FORCE BLOCKED (YES OR NO)")
            If .SOLLICITATIONS.FNBLOCKED Then
                Lignes.Add("YES")
            Else
                Lignes.Add("NO")
            End If
            Lignes.Add(String.Empty)
            Lignes.Add("$" & FormatASCII("ELEMENT") & FormatASCII("M1") & FormatASCII("M2") & FormatASCII("N"))
            ' One row per element with its end moments and the axial force. FN reads 0 where no
            ' axial force was passed.
            For i = 1 To MyAnalyseLTB.BARRES.NBELEM
                str = " " & FormatASCII(i)
                str &= FormatASCII(GetStringInUnit(.SOLLICITATIONS.MY1(i)))
                str &= FormatASCII(GetStringInUnit(.SOLLICITATIONS.MY2(i)))
                str &= FormatASCII(GetStringInUnit(.SOLLICITATIONS.FN(i)))
                Lignes.Add(str)
            Next i
        End With

        ' The file ends with this last #ENDBLOC. Every block above it is closed in the same way.
        Lignes.Add("#ENDBLOC")
        ' The file extension is replaced by "ltbx", or added when the file name has none.
        WriteToTextFile(System.IO.Path.ChangeExtension(FileName, "ltbx"), Lignes)
    End Sub

    ' Les valeurs du modele sont deja en daN et cm : ecrites sans conversion ni unite.
    Private Function GetStringInUnit(ByVal Valeur As Double) As String
        Return Mod_Tools.GetStringInUnit(Valeur, Enum_TypeOfVariable.None, False)
    End Function

    ''' <summary>
    ''' Turns a decimal comma into a dot, so numbers are written with a dot whatever the current
    ''' culture is.
    ''' </summary>
    Public Function RealFormat(ByVal txt As String) As String
        Return txt.Replace(",", ".")
    End Function
End Module
