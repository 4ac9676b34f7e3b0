Imports A3C.Mod_Declarations
Imports ELNEVIK_LTBN_A3C.ELNEVIK_LTBN

Partial Module Mod_Calculation

#Region "2nd ordre "


    ''' <summary>Calcul de la flèche de flambement par méthode itérative </summary>
    Public Sub CalculAu2ndOrdre_yy(ByVal MyMember As cls_Member, ByVal EIyeff2 As Double,
                                ByVal e0y As Double,
                                ByRef MyLoadCase2ndOrder As cls_LoadCase, ByRef lConverge As Boolean,
                                ByRef lRotationExcessive As Boolean)

        ' Built from the caller's load case before any fictitious loads are added; every pass
        ' rebuilds MyLoadCase2ndOrder from this template, so only the loads from the latest slopes
        ' are present and they never pile up from one pass to the next.
        Dim MyLoadCase2ndOrder_Initial As New cls_LoadCase(MyLoadCase2ndOrder)

        Dim iNode, iLast, i As Integer
        ' Sections are indexed 0 to iLast and segment i lies between sections i and i+1. For
        ' example, 5 sections give iLast = 4 and iNode = 3, which is four segments.
        iLast = MyLoadCase2ndOrder_Initial.xSections.Count - 1
        iNode = iLast - 1


        Dim N_Etd2ndO As Double 'Valeur de l'effort normal qui va travailler à la déformée dans la méthode itérative.
        ' The axial force is read once from the template. It is the load that works on the
        ' deflected shape in every pass.
        N_Etd2ndO = MyLoadCase2ndOrder_Initial.AxialForce
        Dim rapp(), rapp0() As Double 'rapp() = pente, .. = sauvegarde
        Dim rappmax As Double

        '-----------------------------------------------------
        'Début de la méthode itérative qui va déterminer la vraie déformée à l'ELS et les moments internes correspondants
        '-----------------------------------------------------

        For iteration As Integer = 1 To 100

            'Mise à jour du moment du second ordre par chargement (charges concentrées) selon la déformée précédente
            MyLoadCase2ndOrder.InternalForces(MyMember)
            ' Deflections are computed with the effective stiffness passed in, from the internal
            ' forces just above. The fictitious loads added in the previous pass are part of those
            ' forces.
            MyLoadCase2ndOrder.Deflections(MyMember, EIyeff2)
            For i = 0 To iLast - 1
                ' Adds a half-sine initial imperfection. It is zero at x = 0 and reaches e0y at
                ' midspan: with L = 6 and x = 3, sin(π/2) = 1, so w grows by the full e0y.
                MyLoadCase2ndOrder.w(i) = MyLoadCase2ndOrder.w(i) + e0y * Math.Sin(Math.PI * MyLoadCase2ndOrder.xSections(i) / MyMember.Length)
            Next

            ' The slope array is redimensioned on every pass, so rapp never keeps values from the
            ' previous pass.
            ReDim rapp(0 To iNode)

            For i = 0 To iNode
                ' The chord slope of each segment is Δw/Δx. For example, w going from 0.000 to
                ' 0.003 over 0.5 gives a slope of 0.006.
                rapp(i) = (MyLoadCase2ndOrder.w(i + 1) - MyLoadCase2ndOrder.w(i)) / (MyLoadCase2ndOrder.xSections(i + 1) - MyLoadCase2ndOrder.xSections(i))
            Next

            ' The first pass has no earlier slopes to compare with. It only records the reference
            ' magnitude and then adds the first set of fictitious loads.
            If iteration = 1 Then
                'Initialisation de la première itération
                ReDim rapp0(0 To iNode)
                ' rappmax is set only on the first pass and stays fixed afterwards. It is the
                ' scale for deciding which segments take part in the convergence check.
                rappmax = 0#
                For i = 0 To iNode
                    If Math.Abs(rapp(i)) > rappmax Then rappmax = Math.Abs(rapp(i))
                Next
                ' The 1e-6 floor keeps the reference above zero when the first pass gives an
                ' almost flat shape.
                If rappmax < 0.000001 Then rappmax = 0.000001
            Else
                'test de la convergence (moment)
                lConverge = True
                ' lConverge starts True on each pass. Any segment can make it False.
                For i = 0 To iNode
                    ' A slope above 0.2 blocks convergence and sets lRotationExcessive. Nothing
                    ' here clears that flag, so once set it stays True until the method returns.
                    If Math.Abs(rapp(i)) > 0.2 Then
                        lConverge = False : lRotationExcessive = True
                    End If
                    ' Only segments steeper than 1/20 of the reference slope are checked. With
                    ' rappmax = 0.01 the threshold is 0.0005, so near-flat segments, whose
                    ' relative change would divide by tiny previous slopes, are left out.
                    If Math.Abs(rapp(i)) > rappmax / 20 Then
                        ' Convergence needs every checked slope to change by less than 1e-5
                        ' relative to the previous pass.
                        If Math.Abs((rapp(i) - rapp0(i)) / rapp0(i)) > 0.00001 Then lConverge = False
                    End If
                Next
                If lConverge Then
                    ' The loop exits before the case is rebuilt. The load case returned therefore
                    ' keeps the forces and deflections computed in the converged pass.
                    Exit For
                End If
            End If


            ' The current slopes are saved. The next pass compares against them, and the
            ' fictitious loads below are built from them.
            rapp0 = rapp.Clone
            'Redéfinir MyLoadCase2ndOrder car les charges concentrées sont superposées à la solution.
            MyLoadCase2ndOrder = New cls_LoadCase(MyLoadCase2ndOrder_Initial)

            For i = 0 To iNode
                ' Each segment's axial effect becomes two equal and opposite transverse loads at
                ' its ends, −N·slope at x_i and +N·slope at x_(i+1). For example, N = 100 with
                ' slope 0.006 gives −0.6 and +0.6. This couple N·Δw puts the second-order moment
                ' into the next pass.
                MyLoadCase2ndOrder.ConcentratedLoads.Add(New cls_ConcentratedLoads(-N_Etd2ndO * rapp0(i), MyLoadCase2ndOrder.xSections(i)))
                MyLoadCase2ndOrder.ConcentratedLoads.Add(New cls_ConcentratedLoads(N_Etd2ndO * rapp0(i), MyLoadCase2ndOrder.xSections(i + 1)))
            Next
        Next
    End Sub

    ''' <summary>Calcul de la flèche de flambement par méthode itérative </summary>
    Public Sub CalculAu2ndOrdre_zz(ByVal MyMember As cls_Member, ByVal EIzeff2 As Double,
                                  ByVal e0z As Double,
                                  ByRef MyLoadCase2ndOrder As cls_LoadCase, ByRef lConverge As Boolean,
                                  ByRef lRotationExcessive As Boolean)

        ' Same template role as in the y-y method. Here the z-z deflections and concentrated-load
        ' list are used, and the y-y ones are left untouched.
        Dim MyLoadCase2ndOrder_Initial As New cls_LoadCase(MyLoadCase2ndOrder)

        Dim iNode, iLast, i As Integer
        iLast = MyLoadCase2ndOrder_Initial.xSections.Count - 1
        iNode = iLast - 1


        Dim N_Etd2ndO As Double 'Valeur de l'effort normal qui va travailler à la déformée dans la méthode itérative.
        N_Etd2ndO = MyLoadCase2ndOrder_Initial.AxialForce
        Dim rapp(), rapp0() As Double 'rapp() = pente, .. = sauvegarde
        Dim rappmax As Double

        '-----------------------------------------------------
        'Début de la méthode itérative qui va déterminer la vraie déformée et les moments internes correspondants
        '-----------------------------------------------------

        For iteration As Integer = 1 To 100

            'Mise à jour du moment du second ordre par chargement (charges concentrées) selon la déformée précédente
            MyLoadCase2ndOrder.InternalForces_zz(MyMember)
            ' The z-z deflection is computed with EIzeff2, from internal forces that include the
            ' ConcentratedLoads_zz added in the previous pass.
            MyLoadCase2ndOrder.Deflections_zz(MyMember, EIzeff2)
            For i = 0 To iLast - 1
                ' The same half-sine imperfection is applied, this time with amplitude e0z, to
                ' w_zz.
                MyLoadCase2ndOrder.w_zz(i) = MyLoadCase2ndOrder.w_zz(i) + e0z * Math.Sin(Math.PI * MyLoadCase2ndOrder.xSections(i) / MyMember.Length)
            Next


            ReDim rapp(0 To iNode)

            For i = 0 To iNode
                rapp(i) = (MyLoadCase2ndOrder.w_zz(i + 1) - MyLoadCase2ndOrder.w_zz(i)) / (MyLoadCase2ndOrder.xSections(i + 1) - MyLoadCase2ndOrder.xSections(i))
            Next

            If iteration = 1 Then
                'Initialisation de la première itération
                ReDim rapp0(0 To iNode)
                rappmax = 0.0#
                For i = 0 To iNode
                    If Math.Abs(rapp(i)) > rappmax Then rappmax = Math.Abs(rapp(i))
                Next
                If rappmax < 0.000001 Then rappmax = 0.000001
            Else
                'test de la convergence (moment)
                lConverge = True
                For i = 0 To iNode
                    ' The same 0.2 rotation limit applies as for y-y. It sets lRotationExcessive
                    ' and prevents convergence for this pass.
                    If Math.Abs(rapp(i)) > 0.2 Then lConverge = False : lRotationExcessive = True
                    If Math.Abs(rapp(i)) > rappmax / 20 Then
                        If Math.Abs((rapp(i) - rapp0(i)) / rapp0(i)) > 0.00001 Then lConverge = False
                    End If
                Next
                If lConverge Then
                    Exit For
                End If
            End If

            rapp0 = rapp.Clone
            'Redéfinir MyLoadCase2ndOrder car les charges concentrées sont superposées à la solution.
            MyLoadCase2ndOrder = New cls_LoadCase(MyLoadCase2ndOrder_Initial)
            For i = 0 To iNode
                ' The fictitious couple loads go to ConcentratedLoads_zz, so they act only in the
                ' z-z analysis.
                MyLoadCase2ndOrder.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(-N_Etd2ndO * rapp0(i), MyLoadCase2ndOrder.xSections(i)))
                MyLoadCase2ndOrder.ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(N_Etd2ndO * rapp0(i), MyLoadCase2ndOrder.xSections(i + 1)))
            Next
        Next

    End Sub

    ''' <summary> Détermine la méthode de calcul à adopter pour déterminer M_eq,Sd. Si le cas passe par tous les tests alors
    ''' il est dans la catégorie 1 dite "casparticulier1", Si c'est un cas différent alors c'est la catégorie 0 dite "autrenature"
    ''' L:= longueur de la poutre; </summary>
    Public Function MethodeFrequencePropre(ByVal MyMember As cls_Member, ByVal MyLoadCase As cls_LoadCase) _
        As enu_FrequencePropre

        ' Stays True only while every test passes. Any failure sends the member to AutreCas.
        Dim lSandwich As Boolean = True

        'Les moments d'extrémité excluent les cas particuliers.
        If (MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported AndAlso Math.Abs(MyLoadCase.EndMoments(0)) > 0.00001) _
            OrElse Math.Abs(MyLoadCase.EndMoments(1)) > 0.00001 Then
            ' A right-end moment above 1e-5 rules out a particular case for any support type. The
            ' left-end moment counts only for a simply supported member.
            lSandwich = False
        End If

        Dim Sum_F As Double
        Sum_F = 0
        Dim i As Integer
        For i = 0 To MyLoadCase.ConcentratedLoads.Count - 1
            ' This is the net concentrated force. Loads of +5 and −5 add up to 0, which later
            ' fails conditions 3 and 4.
            Sum_F += MyLoadCase.ConcentratedLoads(i).F
        Next

        Dim Sum_q As Double
        Sum_q = 0
        For i = 0 To MyLoadCase.DistributedLoads.Count - 1
            ' Only the q1 values are summed. Test 2 below has already required q1 = q2 whenever
            ' the sum is used.
            Sum_q += MyLoadCase.DistributedLoads(i).q1
        Next

        Dim j As Integer
        'TEST no1 ...................Toutes les charges concentrées doivent être parallèles par pair pour rentrer dans les tests des cas particuliers.
        If lSandwich Then
            ' Test 1 passes only if every concentrated load has the same x position; for example,
            ' loads at 2.0 and 3.0 fail. With zero or one load the loops do not run and the test
            ' passes.
            For i = 0 To MyLoadCase.ConcentratedLoads.Count - 2
                For j = i + 1 To MyLoadCase.ConcentratedLoads.Count - 1
                    If Not IsEqual(MyLoadCase.ConcentratedLoads(i).x, MyLoadCase.ConcentratedLoads(j).x) Then
                        lSandwich = False ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
                        Exit For
                    End If
                Next

                If Not lSandwich Then Exit For ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
            Next
        End If


        'TEST no2 ...................Le chargement linéaire doit être constant créneau (q1=q2) .
        If lSandwich Then
            For i = 0 To MyLoadCase.DistributedLoads.Count - 1
                ' Each distributed load must be uniform and must span from 0 to the member length.
                ' A partial or varying load fails, while an empty list passes.
                If IsEqual(MyLoadCase.DistributedLoads(i).q1, MyLoadCase.DistributedLoads(i).q2) Then
                    If IsEqual(MyLoadCase.DistributedLoads(i).x1, 0) Then
                        If IsEqual(MyLoadCase.DistributedLoads(i).x2, MyMember.Length) Then
                            ' OK on lance pas exit for
                        Else
                            lSandwich = False ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
                            Exit For
                        End If
                    Else
                        lSandwich = False ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
                        Exit For
                    End If
                Else
                    ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
                    lSandwich = False
                    Exit For
                End If
                If Not lSandwich Then Exit For ' Si on passe par là alors cela veut dire que l'on doit rentrer dans le cas standard M_cr
            Next

        End If

        'If lsandwich = true at this time it is a particular case.
        MethodeFrequencePropre = enu_FrequencePropre.AutreCas
        ' The four conditions are checked in turn and each can overwrite the result. Their counts
        ' and support types do not overlap, so at most one of them applies.
        If lSandwich Then
            'Condition 1 .....La longueur de la poutre doit être simplement appuyée 
            '                 et toutes les charges ponctuelles,
            '                 [sauf la verticale fictive si elle existe] doivent être parallèles en y ou z.
            '                 Le chargement distribué et concentrée peuvent être présent.
            If MyLoadCase.ConcentratedLoads.Count = 0 Then
                If MyLoadCase.DistributedLoads.Count > 0 Then
                    If Not IsEqual(Sum_q, 0.0#) Then ' la poutre doit être chargée en distribuée
                        ' Case 1 is a simply supported member with only distributed loads whose q1
                        ' values add up to a nonzero total.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            MethodeFrequencePropre = enu_FrequencePropre.CasParticulier1
                        End If
                    End If
                End If
            End If
            'condition 2
            If MyLoadCase.ConcentratedLoads.Count = 0 Then
                If MyLoadCase.DistributedLoads.Count > 0 Then
                    If Not IsEqual(Sum_q, 0.0#) Then 'la catégorie 2
                        ' Case 2 is a cantilever with the same loading as case 1.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
                            MethodeFrequencePropre = enu_FrequencePropre.CasParticulier2
                        End If
                    End If
                End If
            End If
            'Condition 3
            If MyLoadCase.ConcentratedLoads.Count > 0 Then
                If Not IsEqual(Sum_F, 0.0#) Then
                    If MyLoadCase.DistributedLoads.Count = 0 Then
                        ' Case 3 is a simply supported member with only concentrated loads whose
                        ' net force is nonzero.
                        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                            MethodeFrequencePropre = enu_FrequencePropre.CasParticulier3
                        End If
                    End If
                End If
            End If

            'Condition 4
            If MyLoadCase.ConcentratedLoads.Count > 0 Then
                If Not IsEqual(Sum_F, 0.0#) Then
                    ' Only the first load's position is checked. Test 1 has already placed all
                    ' loads at the same x, so case 4 means a cantilever with all its concentrated
                    ' loads at x = Length.
                    If IsEqual(MyLoadCase.ConcentratedLoads(0).x, MyMember.Length) Then
                        If MyLoadCase.DistributedLoads.Count = 0 Then
                            If MyMember.TypeOfSupport = Enum_TypeOfSupport.Cantilever Then
                                MethodeFrequencePropre = enu_FrequencePropre.CasParticulier4
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Function

#End Region

End Module
