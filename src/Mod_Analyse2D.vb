''' <summary>
''' Turns one beam load case into a plane-frame model, runs a linear first-order analysis on it, and
''' copies the results back into the load case; it can also dump such a model to a text file.
''' ElasticAnalysis2D_zz places one node at each station in the load case's xSections and one bar
''' between each pair of consecutive nodes. It adds supports at both ends and at lateral restraints,
''' and converts end moments, point loads, a uniform load and linearly varying loads into entries in
''' the solver's 1-based node and bar load arrays. After Launch it reads reactions, end forces and
''' vertical displacements only when the solver reports no error and convergence, then scans them
''' for extreme values and their positions. SaveModel2D reads the same cls_Analyse2D arrays, for
''' load case 1 only, and writes them as blocks of padded columns, so it is meaningful once
''' ElasticAnalysis2D_zz has filled the model.
''' </summary>
Module Mod_Analyse2D

  ''' <summary>
  ''' Value written into the node support array for a blocked degree of freedom.
  ''' </summary>
  Dim BLOQUE As Short = -1
  Dim LIBRE As Short = 0

  ''' <summary>
  ''' Builds, solves and post-processes the 2D model for MyLoadCase. It replaces any existing
  ''' Analyse2D object, so the model of an earlier call is lost. Node i (1-based) sits at
  ''' xSections(i-1) and bar i joins nodes i and i+1, while every result array written back is
  ''' 0-based by section. TxtTag is only handed on to Launch.
  ''' </summary>
  Public Sub ElasticAnalysis2D_zz(ByVal MyBeam As cls_Member, ByVal MySection As cls_Section, ByRef MyLoadCase As cls_LoadCase, ByRef TxtTag As Object)

    MyLoadCase.Analyse2D = New cls_Analyse2D

    With MyLoadCase.Analyse2D

      Dim NoeudSectionBiapDuTroncon As Integer
      Dim BarreBiapDuTroncon As Integer
      Dim PrecedentNoeudRayure As Integer
      Dim i, j, k, l, m, n, o As Integer
      Dim Fct As Double
      Dim CHX As Boolean

      Dim TransDistrLoadX1, TransDistrLoadY1 As Double
      Dim TransDistrLoadX2, TransDistrLoadY2 As Double

      Dim TransDistrLoad As Double
      Dim RotatDistrLoadX1, RotatDistrLoadY1 As Double
      Dim RotatDistrLoadX2, RotatDistrLoadY2 As Double

      'DONNEES ALGORITHME DE CALCUL
      'CONSTANTES ELASTIQUES DU MATERIAU CONSTITUTIF
      .MAT.E = EYOUNG
      '***************************************************
      .MAT.ALPHAT = 0.0#
      '***************************************************
      'NOEUDS ET CONDITIONS AUX LIMITES
      .NOEUDS.NNT = MyLoadCase.xSections.Count  'NOMBRE DE NOEUDS
      ' Arrays are 1-based: index 0 is allocated but not filled, so node i maps to xSections(i-1).
      ' Y is never assigned, so every node stays at 0 and the model is a straight horizontal beam.
      ReDim .NOEUDS.X(.NOEUDS.NNT)
      ReDim .NOEUDS.Y(.NOEUDS.NNT)
      For i = 1 To .NOEUDS.NNT   'ABSCISSE DES NOEUDS (stations sections classe 4)
        .NOEUDS.X(i) = MyLoadCase.xSections.Item(i - 1)
      Next i
      'TYPE DE LIAISON AU NOEUD (LIBRE OU BLOQUE) PAR DDL:
      'Indice 1,...NNT: Numero du noeud
      'Indice 1: 1e Degre de liberte => deplacement U
      'Indice 2: 2e Degre de liberte => deplacement V
      'Indice 3: 3e Degre de liberte => rotation P
      'Si le DDL est libre sa valeur est egale LIBRE=0 ou la raideur du ressort
      'Si le DDL est bloque sa valeur est egale a BLOQUE=-1
      ReDim .NOEUDS.RESN(1, .NOEUDS.NNT)
      ReDim .NOEUDS.RESN(2, .NOEUDS.NNT)
      ' Each ReDim replaces the array, so only this last one counts, giving RESN(0..3, 0..NNT)
      ' filled with zeros. Every degree of freedom therefore starts free unless it is set to
      ' BLOQUE below.
      ReDim .NOEUDS.RESN(3, .NOEUDS.NNT)
      'Au premier noeud (==> abscisse x=0.0) 
      'le deplacement U et le deplacement V sont bloques
      .NOEUDS.RESN(1, 1) = BLOQUE
      ' Rotation stays free at node 1, so the first end is a pin rather than a clamp. U is blocked
      ' only here, which is the one restraint against horizontal rigid-body motion.
      .NOEUDS.RESN(2, 1) = BLOQUE
      'Les noeuds intermediaires sont libres
      'Au dernier noeud (==> abscisse x=DIMENSION_L) le deplacement V est bloque

      'Aux maintiens lateraux le deplacement V est bloque
      NoeudSectionBiapDuTroncon = 1
      ' Restraints 1..Count-2 are compared with section indices 1..Count-2 using a 0.01 tolerance,
      ' and a matching section index k is node k+1. The search for each restraint resumes from the
      ' previous match, so restraints are expected in increasing x, and one that matches no
      ' section is ignored without notice. Example: sections at 0, 250, 500, 1000 and a restraint
      ' at 500.005 block V at node 3.
      For j = 1 To MyBeam.LateralRestraints.xSections.Count - 2 'attention : les premiers et deniers sont sur les appuis
        For k = NoeudSectionBiapDuTroncon To MyLoadCase.xSections.Count - 2
          If Math.Abs(MyLoadCase.xSections.Item(k) -
              MyBeam.LateralRestraints.xSections.Item(j).x) <= 0.01 Then
            .NOEUDS.RESN(2, k + 1) = BLOQUE
            ' The next restraint starts its search at this same index, not k+1, so two restraints
            ' at one section both still match it.
            NoeudSectionBiapDuTroncon = k
            Exit For
          End If
        Next k
      Next j
      ' Set after the restraint loop; the far support blocks only V, leaving its rotation free.
      .NOEUDS.RESN(2, .NOEUDS.NNT) = BLOQUE

      'BARRES
      .BARRES.NBT = .NOEUDS.NNT - 1 'NOMBRE DE BARRES DE LA STRUCTURE
      'CONNECTIVITE DES BARRES 
      ReDim .BARRES.JEXB(2, .BARRES.NBT)
      ' Bar l runs from node l to node l+1, so NNT nodes give NNT-1 bars with no gaps and no
      ' overlaps.
      For l = 1 To .BARRES.NBT
        .BARRES.JEXB(1, l) = l
        .BARRES.JEXB(2, l) = l + 1
      Next l
      'CARACTERISTIQUES DES SECTIONS DES BARRES
      ReDim .BARRES.SECT(.BARRES.NBT)
      ReDim .BARRES.XIN(.BARRES.NBT)
      'TYPE DE LIAISONS AUX EXTREMITES DE CHAQUE BARRE
      'Indice 1,...NBT: Numero de la barre
      'Indice 1: extremite gauche de la barre
      'Indice 2: extremite droite de la barre
      'Si le DDL est libre sa valeur est egale LIBRE=0
      'Si le DDL est bloque sa valeur est egale a BLOQUE=-1
      'En cas de rotule interne la liaison a la rotation de la barre
      'est libre (RESB=0).
      ReDim .BARRES.RESB(2, .BARRES.NBT)

      'INITIALISATION DES SOLLICITATIONS
      .BARRES.OM0 = New Double(.BARRES.NBT) {}
      ' OM0 (written out as PHI) and NBTRONC (written as NBSEGMENT) are left at zero for every
      ' bar.
      .BARRES.NBTRONC = New Integer(.BARRES.NBT) {}
      'Section de l'élément
      For n = 1 To .BARRES.NBT
        ' Every bar gets the same Area and Izz from MySection, so the model is prismatic whatever
        ' the station spacing.
        .BARRES.SECT(n) = MySection.Area()
        .BARRES.XIN(n) = MySection.Izz()
        ' A value of -1 at both ends makes each bar end continuous in rotation with its node, so
        ' no internal hinges are modelled.
        .BARRES.RESB(1, n) = -1.0#
        .BARRES.RESB(2, n) = -1.0#
      Next n


      '
      'CHARGMENTS 
      .CH_NOEUDS.FN = New Double(1, 3, .NOEUDS.NNT) {}
      ' Load arrays are indexed (case, item, bar or node), and only case 1 is used. Point-load
      ' slots per bar are sized by the total point-load count. Distributed slots are sized by the
      ' distributed-load count plus one, so the uniform load fits beside every varying load on the
      ' same bar.
      .CH_BARRES.NCC = New Integer(1, .BARRES.NBT) {}
      .CH_BARRES.NCR = New Integer(1, .BARRES.NBT) {}
      .CH_BARRES.NBTR = New Integer(1, .BARRES.NBT) {}
      .CH_BARRES.TEMPB = New Double(1, .BARRES.NBT) {}
      .CH_BARRES.XFC = New Double(1, MyLoadCase.ConcentratedLoads_zz.Count, .BARRES.NBT) {}
      .CH_BARRES.FCX = New Double(1, MyLoadCase.ConcentratedLoads_zz.Count, .BARRES.NBT) {}
      .CH_BARRES.FCY = New Double(1, MyLoadCase.ConcentratedLoads_zz.Count, .BARRES.NBT) {}
      .CH_BARRES.FCZ = New Double(1, MyLoadCase.ConcentratedLoads_zz.Count, .BARRES.NBT) {}
      .CH_BARRES.XFR1 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}
      .CH_BARRES.FRX1 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}
      .CH_BARRES.FRY1 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}
      .CH_BARRES.XFR2 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}
      .CH_BARRES.FRX2 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}
      .CH_BARRES.FRY2 = New Double(1, MyLoadCase.DistributedLoads_zz.Count + 1, .BARRES.NBT) {}

      For l = 1 To .BARRES.NBT
        .CH_BARRES.NBTR(1, l) = 1
      Next l
      '
      'moments
      .CH_NOEUDS.FN(1, 3, 1) = MyLoadCase.EndMoments_zz(0)
      ' End moments go into the rotation component of the first and last nodes, and their signs
      ' pass through unchanged, unlike the forces below.
      .CH_NOEUDS.FN(1, 3, .NOEUDS.NNT) = MyLoadCase.EndMoments_zz(1)

      'efforts concentres
      For m = 0 To MyLoadCase.ConcentratedLoads_zz.Count - 1
        CHX = False
        For n = 1 To .NOEUDS.NNT
          If Math.Abs(.NOEUDS.X(n) - MyLoadCase.ConcentratedLoads_zz.Item(m).X) < 0.00001 Then
            .CH_NOEUDS.FN(1, 2, n) = .CH_NOEUDS.FN(1, 2, n) + (-(MyLoadCase.ConcentratedLoads_zz.Item(m).F))
            CHX = True
            Exit For
          End If
        Next n
        If CHX = False Then
          ' Used only when no node matched: the first bar whose closed interval contains X
          ' receives the load as a fractional abscissa. Example: a bar from 100 to 150 and X = 120
          ' give 0.4. A load outside the range of the nodes is dropped without any message.
          For n = 1 To .NOEUDS.NNT - 1
            If (.NOEUDS.X(n) <= MyLoadCase.ConcentratedLoads_zz.Item(m).X) AndAlso
                (.NOEUDS.X(n + 1) >= MyLoadCase.ConcentratedLoads_zz.Item(m).X) Then
              .CH_BARRES.NCC(1, n) = .CH_BARRES.NCC(1, n) + 1
              .CH_BARRES.XFC(1, .CH_BARRES.NCC(1, n), n) = (MyLoadCase.ConcentratedLoads_zz.Item(m).X - .NOEUDS.X(n)) /
                  (.NOEUDS.X(n + 1) - .NOEUDS.X(n))
              .CH_BARRES.FCY(1, .CH_BARRES.NCC(1, n), n) = -(MyLoadCase.ConcentratedLoads_zz.Item(m).F)
              Exit For
            End If
          Next n
        End If
      Next m

      'efforts repartis
      'uniforme

      If Math.Abs(MyLoadCase.SurfaceLoad_zz) > 0.00001 Then
        For n = 1 To .BARRES.NBT
          .CH_BARRES.NCR(1, n) = .CH_BARRES.NCR(1, n) + 1
          TransDistrLoad = MyLoadCase.UniformLoad_zz(MyBeam)



          .CH_BARRES.XFR1(1, .CH_BARRES.NCR(1, n), n) = 0.0#
          .CH_BARRES.FRY1(1, .CH_BARRES.NCR(1, n), n) = -TransDistrLoad
          .CH_BARRES.XFR2(1, .CH_BARRES.NCR(1, n), n) = 1.0#
          .CH_BARRES.FRY2(1, .CH_BARRES.NCR(1, n), n) = -TransDistrLoad
        Next n
      End If


      ' Each varying load with ends x1, x2 and intensities q1, q2 is clipped to every bar whose
      ' interval overlaps [x1, x2], end points included. If the load starts before the bar, its
      ' start is fraction 0 with the intensity interpolated at X(n); otherwise the start fraction
      ' is (x1 - X(n))/L and q1 is used. The right end is handled the same way against X(n+1) and
      ' x2.
      For m = 0 To MyLoadCase.DistributedLoads_zz.Count - 1
        For n = 1 To .NOEUDS.NNT - 1
          If (.NOEUDS.X(n) <= MyLoadCase.DistributedLoads_zz.Item(m).x2) AndAlso
              (.NOEUDS.X(n + 1) >= MyLoadCase.DistributedLoads_zz.Item(m).x1) Then
            .CH_BARRES.NCR(1, n) = .CH_BARRES.NCR(1, n) + 1
            If .NOEUDS.X(n) > MyLoadCase.DistributedLoads_zz.Item(m).x1 Then
              RotatDistrLoadX1 = 0.0
              ' Example: x1 = 50, x2 = 250, q1 = 2, q2 = 6 and a bar from 100 to 150. The start
              ' gives (250-100)/200*(2-6)+6 = 3 and the end below gives (250-150)/200*(-4)+6 = 4.
              ' Both match the straight line from 2 at 50 to 6 at 250.
              TransDistrLoadX1 = ((MyLoadCase.DistributedLoads_zz.Item(m).x2 - .NOEUDS.X(n)) / (MyLoadCase.DistributedLoads_zz.Item(m).x2 - MyLoadCase.DistributedLoads_zz.Item(m).x1)) *
                  (MyLoadCase.DistributedLoads_zz.Item(m).q1 - MyLoadCase.DistributedLoads_zz.Item(m).q2) + MyLoadCase.DistributedLoads_zz.Item(m).q2
            Else
              ' The load begins inside the bar or at its start, so the fraction is measured from
              ' X(n). Example: x1 = 120 on a bar from 100 to 150 gives 0.4.
              RotatDistrLoadX1 = (MyLoadCase.DistributedLoads_zz.Item(m).x1 - .NOEUDS.X(n)) /
                  (.NOEUDS.X(n + 1) - .NOEUDS.X(n))
              TransDistrLoadX1 = MyLoadCase.DistributedLoads_zz.Item(m).q1
            End If
            .CH_BARRES.XFR1(1, .CH_BARRES.NCR(1, n), n) = RotatDistrLoadX1
            .CH_BARRES.FRY1(1, .CH_BARRES.NCR(1, n), n) = -TransDistrLoadX1
            If .NOEUDS.X(n + 1) < MyLoadCase.DistributedLoads_zz.Item(m).x2 Then
              RotatDistrLoadX2 = 1.0#
              TransDistrLoadX2 = ((MyLoadCase.DistributedLoads_zz.Item(m).x2 - .NOEUDS.X(n + 1)) / (MyLoadCase.DistributedLoads_zz.Item(m).x2 - MyLoadCase.DistributedLoads_zz.Item(m).x1)) *
                  (MyLoadCase.DistributedLoads_zz.Item(m).q1 - MyLoadCase.DistributedLoads_zz.Item(m).q2) + MyLoadCase.DistributedLoads_zz.Item(m).q2
            Else
              ' The load ends inside the bar; this fraction is also measured from X(n), so x2 =
              ' 140 on a bar from 100 to 150 gives 0.8.
              RotatDistrLoadX2 = (MyLoadCase.DistributedLoads_zz.Item(m).x2 - .NOEUDS.X(n)) /
                  (.NOEUDS.X(n + 1) - .NOEUDS.X(n))
              TransDistrLoadX2 = MyLoadCase.DistributedLoads_zz.Item(m).q2
            End If
            .CH_BARRES.XFR2(1, .CH_BARRES.NCR(1, n), n) = RotatDistrLoadX2
            .CH_BARRES.FRY2(1, .CH_BARRES.NCR(1, n), n) = -TransDistrLoadX2
          End If
        Next n
      Next m
      'RESULTATS
      'DECLARATION DES VARIABLES POUR LE STOCKAGE DES RESULTATS
      .OUT_NOEUDS = New DllNET_Analys2D.Analys2D.RES_NOEUDS()
      .OUT_BARRES = New DllNET_Analys2D.Analys2D.RES_BARRES()

      'PARAMETRES D'ANALYSE
      .TYPE_ANALYSE.NCAS = 1     'NOMBRE DE CAS DE CHARGE.
      .TYPE_ANALYSE.SECONDORDRE = New Boolean(1) {}
      .TYPE_ANALYSE.NBITERSOMAX = New Integer(1) {}
      .TYPE_ANALYSE.TOLERSO = New Double(1) {}
      .TYPE_ANALYSE.GETALPHACR = New Boolean(1) {}
      .TYPE_ANALYSE.CONVERGEANA = New Boolean(1) {}
      .TYPE_ANALYSE.CONVERGEACR = New Boolean(1) {}
      .TYPE_ANALYSE.ALPHACR = New Double(1) {}

      'DONNEES POUR CHAQUE CAS DE CHARGE
      .TYPE_ANALYSE.GETALPHACR(1) = False     'NE PAS CALCULER LE FACTEUR CHARGE CRITIQUE.
      .TYPE_ANALYSE.SECONDORDRE(1) = False    'ANALYSE LINEAIRE (PREMIER ORDRE).
      .TYPE_ANALYSE.NBITERSOMAX(1) = 100    'NOMBRE MAXIMAL D'ITARATIONS (UNIQUEMENT SI SECONDORDRE=1)
      ' SaveModel2D writes this tolerance divided by 100, so it appears in the file as 0.0001.
      .TYPE_ANALYSE.TOLERSO(1) = 0.01#      'TOLERANCE DU CALCUL (UNIQUEMENT SI SECONDORDRE=1).

      'REMARQUE : SI TOUTES LES CHARGES CONSIDEREES DANS .CH_NOEUDS, .CH_BARRES
      '           SONT INDEPENDANTES DU MODELE DEFORME (CHARGES GRAVITAIRES COMME 
      '           LE POIDS PROPRE, ET LE BETON FRAIS PAR EXEMPLE), 
      '           alors a matrice de rigidite sera constante pour l'analyse au second
      '           ordre. Ceci permet d'achever une reduction du temps de calcul
      '           (UNIQUEMENT SI SECONDORDRE=1).
      .TYPE_ANALYSE.CONSTANTMATRIX = False


      'LANCEMENT LE CALCUL
      .Launch(TxtTag) 'LANCEMENT LE CALCUL

    End With

    'Sauvegarde des solicitations Gauche - Droite
    If MyLoadCase.Analyse2D.CodErr = 0 AndAlso MyLoadCase.Analyse2D.lAnalyse2D_Convergent = True Then

      ' Reached only when Launch reported no error and convergence. Otherwise the load case keeps
      ' its previous result arrays and extremes, while Analyse2D already holds the new model.
      With MyLoadCase

        Dim m As Integer

        ' Reactions are read for case 1: component 2 (vertical) at the first and last nodes, and
        ' component 3 (moment) at the first node.
        .Total_RVL_zz = MyLoadCase.Analyse2D.OUT_NOEUDS.REACT(1, 2, 1)
        .Total_RVR_zz = MyLoadCase.Analyse2D.OUT_NOEUDS.REACT(1, 2, MyLoadCase.Analyse2D.NOEUDS.NNT)
        .Total_RML_zz = MyLoadCase.Analyse2D.OUT_NOEUDS.REACT(1, 3, 1)

        ReDim .MEd_zz(0 To MyLoadCase.Analyse2D.NOEUDS.NNT - 1)
        ReDim .VEd_zz(0 To MyLoadCase.Analyse2D.NOEUDS.NNT - 1, 0 To 0)
        ' The second ReDim decides the final shape: VEd_zz(k, 0) is the shear just left of section
        ' k and VEd_zz(k, 1) just right of it. Each station can therefore hold two different
        ' values when a load acts at that node.
        ReDim .VEd_zz(0 To MyLoadCase.Analyse2D.NOEUDS.NNT - 1, 0 To 1)
        ReDim .w_zz(0 To MyLoadCase.Analyse2D.NOEUDS.NNT - 1)

        Dim vx1, vx2, mx As Double
        Dim i As Integer

        ' Bar i feeds both stations it joins. Its start shear becomes the right value at section
        ' i-1, its far-end shear becomes the left value at section i, and its start moment becomes
        ' MEd at section i-1. Any magnitude up to 1e-5 is stored as exactly 0, so solver round-off
        ' does not show up as tiny signed values.
        For i = 1 To MyLoadCase.Analyse2D.BARRES.NBT
          If Math.Abs(MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 2, 1, i)) > 0.00001 Then
            vx1 = MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 2, 1, i)
          Else
            vx1 = 0.0
          End If
          .VEd_zz(i - 1, 1) = vx1
          If Math.Abs(MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 2, 2, i)) > 0.00001 Then
            vx2 = MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 2, 2, i)
          Else
            vx2 = 0.0
          End If
          .VEd_zz(i, 0) = vx2
          If Math.Abs(MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 3, 1, i)) > 0.00001 Then
            mx = MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 3, 1, i)
          Else
            mx = 0.0
          End If
          .MEd_zz(i - 1) = mx
        Next i
        ' No bar starts at the last section, so its moment comes from the far end of the last bar.
        If Math.Abs(MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 3, 2, MyLoadCase.Analyse2D.BARRES.NBT)) > 0.00001 Then
          mx = MyLoadCase.Analyse2D.OUT_BARRES.SOLLIC(1, 3, 2, MyLoadCase.Analyse2D.BARRES.NBT)
        Else
          mx = 0.0
        End If
        .MEd_zz(MyLoadCase.Analyse2D.BARRES.NBT) = mx
        ' Nothing lies left of the first section or right of the last one, so those two shear
        ' slots are set to 0.
        .VEd_zz(0, 0) = 0.0
        .VEd_zz(MyLoadCase.Analyse2D.BARRES.NBT, 1) = 0.0

        Dim w As Double

        ' w_zz(m-1) is the vertical displacement (component 2) of node m, with the same 1e-5 snap
        ' to zero.
        For m = 1 To MyLoadCase.Analyse2D.NOEUDS.NNT
          If Math.Abs(MyLoadCase.Analyse2D.OUT_NOEUDS.DEPT(1, 2, m)) > 0.00001 Then
            w = MyLoadCase.Analyse2D.OUT_NOEUDS.DEPT(1, 2, m)
          Else
            w = 0.0
          End If
          .w_zz(m - 1) = w
        Next m

        'Moments max
        .Mmax_zz = .MEd_zz(0)
        .xMmax_zz = .xSections(0)
        .Mmin_zz = .MEd_zz(0)
        .xMmin_zz = .xSections(0)
        Dim l As Integer
        For l = 1 To .xSections.Count - 1
          If .Mmax_zz < .MEd_zz(l) Then
            .Mmax_zz = .MEd_zz(l)
            .xMmax_zz = .xSections(l)
          End If
          If .Mmin_zz > .MEd_zz(l) Then
            .Mmin_zz = .MEd_zz(l)
            .xMmin_zz = .xSections(l)
          End If
        Next l

        'Cisaillements max
        .Vmax_zz = Math.Max(.VEd_zz(0, 0), .VEd_zz(0, 1))
        .xVmax_zz = .xSections(0)
        .Vmin_zz = Math.Min(.VEd_zz(0, 0), .VEd_zz(0, 1))
        .xVmin_zz = .xSections(0)
        For l = 1 To .xSections.Count - 1
          If .Vmax_zz < .VEd_zz(l, 0) Then
            .Vmax_zz = .VEd_zz(l, 0)
            .xVmax_zz = .xSections(l)
          End If
          If .Vmax_zz < .VEd_zz(l, 1) Then
            .Vmax_zz = .VEd_zz(l, 1)
            .xVmax_zz = .xSections(l)
          End If
          If .Vmin_zz > .VEd_zz(l, 0) Then
            .Vmin_zz = .VEd_zz(l, 0)
            .xVmin_zz = .xSections(l)
          End If
          If .Vmin_zz > .VEd_zz(l, 1) Then
            .Vmin_zz = .VEd_zz(l, 1)
            .xVmin_zz = .xSections(l)
          End If
        Next l

        'Fleches 
        .Wmax_zz = .w_zz(0)
        .xWmax_zz = 0.0
        .Wmin_zz = .w_zz(0)
        .xWmin_zz = 0.0
        Dim j As Integer
        For j = 1 To .xSections.Count - 1
          If .w_zz(j) > .Wmax_zz Then
            .Wmax_zz = .w_zz(j)
            .xWmax_zz = .xSections(j)
          End If
          If .w_zz(j) < .Wmin_zz Then
            .Wmin_zz = .w_zz(j)
            .xWmin_zz = .xSections(j)
          End If
        Next j

      End With
    End If


  End Sub


#Region "ecriture des infos ascii "

  ''' <summary>
  ''' Pads short fields to a fixed column. Text under 10 characters gets spaces up to 11 characters,
  ''' so "KU" gains 9, and a comma becomes a dot when the text is numeric. Text of 10 or more
  ''' characters only gets one trailing space and keeps any comma. Numbers passed in are converted
  ''' to String by implicit conversion at the call.
  ''' </summary>
  Private Function FormatASCII(ByVal txt As String) As String

    If txt.Length < 10 Then
      If IsNumeric(txt) Then txt = txt.Replace(",", ".")
      For i As Integer = txt.Length To 10
        txt &= " "
      Next
      Return txt
    End If

    Return txt & " "

  End Function

  ''' <summary>
  ''' Swaps a comma decimal separator for a dot after the Double has been implicitly converted to
  ''' text at the call. Values formatted under a comma-decimal culture are therefore written with
  ''' dots.
  ''' </summary>
  Private Function RealFormat(ByVal txt As String) As String
    Return txt.Replace(",", ".")
  End Function

  ''' <summary>
  ''' Writes the model held in MyAnalyse2D, load case 1 only, to a text file whose extension is
  ''' replaced by a3cm. Each block starts with a #NAME line and normally ends with #ENDBLOC; '$'
  ''' lines are labels or comments, and data rows are fixed columns built with FormatASCII. All the
  ''' text is built in memory and passed to WriteToTextFile in one call.
  ''' </summary>
  Public Sub SaveModel2D(ByVal FileName As String, ByVal MyAnalyse2D As cls_Analyse2D)


    Dim _listText As New List(Of String)

    Dim NbLoad As Integer
    ' Declared as Object and reused as the loop counter for nodes and bars, and as the row number
    ' passed to FormatASCII.
    Dim i As Object
    Dim aStr As String = "$ LTBeamN " & Mod_Tools.GetVersion & " - DATA FOR 2D ANALYSIS $"
    Dim ini As String = "$"

    ' Runs Length-1 times, so the '$===...$' ruler is one character longer than the banner line it
    ' frames.
    For i = -1 To aStr.Length - 3
      ini = ini & "="
    Next i
    ini = ini & "$"

    _listText.Add(ini)
    _listText.Add(aStr)
    _listText.Add(ini)
    _listText.Add(String.Empty)
    _listText.Add(String.Empty)

    '1) les données générales
    '------------------------
    _listText.Add("#GENERAL")

    _listText.Add(String.Empty)

    _listText.Add("$YOUNG MODULUS")
    _listText.Add(RealFormat(MyAnalyse2D.MAT.E))


    _listText.Add(String.Empty)

    _listText.Add("$HEAT FACTOR")
    _listText.Add(RealFormat(MyAnalyse2D.MAT.ALPHAT))

    _listText.Add(String.Empty)

    _listText.Add("$ELEMENTS NUMBER")
    ' Integers are added to the List(Of String) by implicit conversion; this count is the number
    ' of bars.
    _listText.Add(MyAnalyse2D.BARRES.NBT)
    With MyAnalyse2D
      _listText.Add(String.Empty)

      _listText.Add("$SECOND ORDER ANALYSIS")
      If .TYPE_ANALYSE.SECONDORDRE(1) Then
        _listText.Add("YES")
      Else
        _listText.Add("NO")
      End If


      _listText.Add(String.Empty)

      _listText.Add("$NUMBER MAX OF ITERATIONS")
      _listText.Add(.TYPE_ANALYSE.NBITERSOMAX(1))


      _listText.Add(String.Empty)

      _listText.Add("$CALCULATION TOLERANCE")
      ' Written divided by 100, so the 0.01 set in ElasticAnalysis2D_zz appears as 0.0001.
      _listText.Add(.TYPE_ANALYSE.TOLERSO(1) / 100.0)


      _listText.Add(String.Empty)

      _listText.Add("$ALPHACR CALCULATION")
      If .TYPE_ANALYSE.GETALPHACR(1) Then
        _listText.Add("YES")
      Else
        _listText.Add("NO")
      End If

      'unites
      _listText.Add(String.Empty)

      _listText.Add("$FORCE UNIT")
      _listText.Add("DAN")


      _listText.Add(String.Empty)

      _listText.Add("$LENGTH UNIT")
      _listText.Add("CM")

    End With
    _listText.Add(String.Empty)
    _listText.Add("#ENDBLOC")


    '2) les noeuds
    '---------------------------
    _listText.Add(String.Empty)
    _listText.Add(String.Empty)

    _listText.Add("#NODES")

    _listText.Add(String.Empty)

    _listText.Add(" $=============================================================================")
    _listText.Add(" $ X         - HORIZONTAL POSITION OF THE NODE")
    _listText.Add(" $ Y         - VERTICAL POSITION OF THE NODE")
    _listText.Add(" $ KU        - SUPPORT CONDITION ON THE LONGITUDINAL DISPLACEMENT (U)")
    _listText.Add(" $               -1    : FIXED")
    _listText.Add(" $               0     : FREE")
    _listText.Add(" $               KU>0  : SPRING")
    _listText.Add(" $ KW        - SUPPORT CONDITION ON THE VERTICAL DISPLACEMENT (W)")
    _listText.Add(" $               -1    : FIXED")
    _listText.Add(" $               0     : FREE")
    _listText.Add(" $               KW>0  : SPRING")
    _listText.Add(" $ KW'       - SUPPORT CONDITION ON THE ROTATION ABOUT THE Y-AXIS (W')")
    _listText.Add(" $               -1    : FIXED")
    _listText.Add(" $               0     : FREE")
    _listText.Add(" $               KW'>0 : SPRING")
    _listText.Add(" $=============================================================================")
    _listText.Add(String.Empty)

    ' The header uses the same FormatASCII widths as the data rows. The leading '$' here and the
    ' leading space in each row keep the columns aligned.
    _listText.Add("$" & FormatASCII("NODE") & FormatASCII("X") & FormatASCII("Y") & FormatASCII("KU") & FormatASCII("KW") & FormatASCII("KW'"))

    For i = 1 To MyAnalyse2D.NOEUDS.NNT

      ' Each node row holds the node number, X, Y and the three restraint codes from RESN (-1
      ' fixed, 0 free), all passed through GetStringInUnit with no unit type.
      aStr = " " & FormatASCII(i)
      With MyAnalyse2D
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.NOEUDS.X(i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.NOEUDS.Y(i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.NOEUDS.RESN(1, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.NOEUDS.RESN(2, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.NOEUDS.RESN(3, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
      End With

      _listText.Add(aStr)

    Next

    _listText.Add("#ENDBLOC")
    '3) les éléments
    '---------------------------
    _listText.Add(String.Empty)
    _listText.Add(String.Empty)

    _listText.Add("#ELEMENTS")

    _listText.Add(String.Empty)

    _listText.Add(" $==============================================================================================================")
    _listText.Add(" $ NODE (L)  - NUMBER OF THE NODE ON THE LEFT END OF THE ELEMENT ")
    _listText.Add(" $ NODE (R)  - NUMBER OF THE NODE ON THE RIGHT END OF THE ELEMENT ")
    _listText.Add(" $ A         - AREA OF THE ELEMENT SECTION")
    _listText.Add(" $ I         - IN-PLANE FLEXURAL INERTIA OF THE ELEMNT")
    _listText.Add(" $ KW' (L)   - FLEXRUAL SPRING ON THE LEFT END OF THE ELEMENT")
    _listText.Add(" $               -1    : CONTINUOUS")
    _listText.Add(" $               0     : RELAXED")
    _listText.Add(" $               KW'>0 : SPRING")
    _listText.Add(" $ KW' (R)   - FLEXRUAL SPRING ON THE RIGHT END OF THE ELEMENT")
    _listText.Add(" $               -1    : CONTINUOUS")
    _listText.Add(" $               0     : RELAXED")
    _listText.Add(" $               KW'>0 : SPRING")
    _listText.Add(" $ PHI       - INITIAL GLOBAL ROTATION OF THE ELEMENT")
    _listText.Add(" $ NBSEGMENT - NUMBER OF SEGMENTS FOR THE LOCAL 2ND ORDER ANALYSIS")
    _listText.Add(" $==============================================================================================================")
    _listText.Add(String.Empty)

    _listText.Add("$" & FormatASCII("ELEMENT") & FormatASCII("NODE (L)") & FormatASCII("NODE (R)") & FormatASCII("A") & FormatASCII("I") & FormatASCII("KW' (L)") & _
                   FormatASCII("KW' (R)") & FormatASCII("PHI") & FormatASCII("NBSEGMENT"))

    ' Element rows come from connectivity, section values, end links, OM0 as PHI and NBTRONC as
    ' NBSEGMENT. The last two are zero for models built by ElasticAnalysis2D_zz.
    For i = 1 To MyAnalyse2D.BARRES.NBT
      aStr = " " & FormatASCII(i)
      With MyAnalyse2D
        aStr &= FormatASCII(.BARRES.JEXB(1, i))
        aStr &= FormatASCII(.BARRES.JEXB(2, i))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.BARRES.SECT(i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.BARRES.XIN(i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.BARRES.RESB(1, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.BARRES.RESB(2, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.BARRES.OM0(i), Mod_Declarations.Enum_TypeOfVariable.None, False))
        aStr &= FormatASCII(.BARRES.NBTRONC(i))
      End With

      _listText.Add(aStr)

    Next

    _listText.Add("#ENDBLOC")

    '4) loads on nodes
    '---------------------------
    _listText.Add(String.Empty)
    _listText.Add(String.Empty)

    _listText.Add("#NODE LOADS")

    _listText.Add(String.Empty)

    ' Node loads take two passes over the nodes. The first only counts nodes with any nonzero
    ' component, so the count line can come before the rows. The second writes those rows numbered
    ' 1..NbLoad. A node counts once, however many loads were summed into it.
    NbLoad = 0
    For i = 1 To MyAnalyse2D.NOEUDS.NNT
      If Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 1, i)) > 0.0 OrElse _
         Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 2, i)) > 0.0 OrElse _
         Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 3, i)) > 0.0 Then

        NbLoad += 1
      End If
    Next
    _listText.Add("$LOADS NUMBER")
    _listText.Add(NbLoad)

    ' With no node loads the block gets only its count line and no #ENDBLOC. The two blank spacer
    ' lines before the next block are also written only inside this branch.
    If NbLoad > 0 Then
      _listText.Add(String.Empty)

      _listText.Add(" $=============================================================================")
      _listText.Add(" $ FX        - HORIZONTAL COMPONENT")
      _listText.Add(" $ FY        - VERTICAL COMPONENT")
      _listText.Add(" $ MZ        - MOMENT COMPONENT")
      _listText.Add(" $=============================================================================")
      _listText.Add(String.Empty)

      _listText.Add("$" & FormatASCII("NO.") & FormatASCII("NODE") & FormatASCII("FX") & FormatASCII("FY") & FormatASCII("MZ"))

      NbLoad = 0
      For i = 1 To MyAnalyse2D.NOEUDS.NNT
        With MyAnalyse2D
          If Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 1, i)) > 0.0 OrElse _
             Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 2, i)) > 0.0 OrElse _
             Math.Abs(MyAnalyse2D.CH_NOEUDS.FN(1, 3, i)) > 0.0 Then

            NbLoad += 1
            aStr = " " & FormatASCII(NbLoad)
            aStr &= FormatASCII(i)

            aStr &= FormatASCII(Mod_Tools.GetStringInUnit(MyAnalyse2D.CH_NOEUDS.FN(1, 1, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
            aStr &= FormatASCII(Mod_Tools.GetStringInUnit(MyAnalyse2D.CH_NOEUDS.FN(1, 2, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
            aStr &= FormatASCII(Mod_Tools.GetStringInUnit(MyAnalyse2D.CH_NOEUDS.FN(1, 3, i), Mod_Declarations.Enum_TypeOfVariable.None, False))

            _listText.Add(aStr)

          End If
        End With
      Next
      _listText.Add("#ENDBLOC")

      _listText.Add(String.Empty)
      _listText.Add(String.Empty)

    End If
    '5) loads on element (concentred in span)
    '---------------------------
    _listText.Add("#POINT LOADS ON ELEMENT")
    _listText.Add(String.Empty)

    NbLoad = 0
    For i = 1 To MyAnalyse2D.BARRES.NBT
      ' The count is the sum of NCC over all bars, meaning the point loads that fell inside bars
      ' rather than on nodes.
      If MyAnalyse2D.CH_BARRES.NCC(1, i) > 0 Then
        NbLoad += MyAnalyse2D.CH_BARRES.NCC(1, i)
      End If
    Next
    _listText.Add("$LOADS NUMBER")
    _listText.Add(NbLoad)

    If NbLoad > 0 Then
      _listText.Add(String.Empty)

      _listText.Add(" $=============================================================================")
      _listText.Add(" $ X         - FRACTIONAL ABSCISSA")
      _listText.Add(" $ FX        - HORIZONTAL COMPONENT")
      _listText.Add(" $ FY        - VERTICAL COMPONENT")
      _listText.Add(" $ MZ        - MOMENT COMPONENT")
      _listText.Add(" $=============================================================================")
      _listText.Add(String.Empty)

      _listText.Add("$" & FormatASCII("NO.") & FormatASCII("ELEMENT") & FormatASCII("X") & FormatASCII("FX") & FormatASCII("FY") & FormatASCII("MZ"))

      NbLoad = 0
      For i = 1 To MyAnalyse2D.BARRES.NBT
        With MyAnalyse2D
          If .CH_BARRES.NCC(1, i) > 0 Then
            ' Row j of bar i reads slot j, in the order loads were appended in
            ' ElasticAnalysis2D_zz. FCX and FCZ are never set there, so they are written as 0.
            For j As Integer = 1 To .CH_BARRES.NCC(1, i)

              NbLoad += 1

              aStr = " " & FormatASCII(NbLoad)
              aStr &= FormatASCII(i)

              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.XFC(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FCX(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FCY(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FCZ(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))

              _listText.Add(aStr)
            Next
          End If
        End With
      Next
      _listText.Add("#ENDBLOC")
    End If
    '6) loads on element (distributed)
    '---------------------------
    _listText.Add(String.Empty)
    _listText.Add(String.Empty)

    _listText.Add("#DISTRIBUTED LOADS ON ELEMENT")
    _listText.Add(String.Empty)

    NbLoad = 0
    For i = 1 To MyAnalyse2D.BARRES.NBT
      ' NCR includes the uniform-load entry on every bar, so a uniform load alone produces NBT
      ' rows here.
      If MyAnalyse2D.CH_BARRES.NCR(1, i) > 0 Then
        NbLoad += MyAnalyse2D.CH_BARRES.NCR(1, i)
      End If
    Next
    _listText.Add("$LOADS NUMBER")
    _listText.Add(NbLoad)

    If NbLoad > 0 Then

      _listText.Add(String.Empty)

      _listText.Add(" $=============================================================================")
      _listText.Add(" $ X1, X2    - FRACTIONAL ABSCISSA AT LEFT AND RIGHT ENDS OF THE LOAD")
      _listText.Add(" $ QX1, QX2  - HORIZONTAL COMPONENT AT LEFT END RIGHT ENDS OF THE LOAD")
      _listText.Add(" $ QY1, QY2  - VERTICAL COMPONENT AT LEFT END RIGHT ENDS OF THE LOAD")
      _listText.Add(" $=============================================================================")
      _listText.Add(String.Empty)

      _listText.Add("$" & FormatASCII("NO.") & FormatASCII("ELEMENT") & FormatASCII("X1") & FormatASCII("QX1") & FormatASCII("QY1") & _
                    FormatASCII("X2") & FormatASCII("QX2") & FormatASCII("QY2"))

      NbLoad = 0
      For i = 1 To MyAnalyse2D.BARRES.NBT
        With MyAnalyse2D
          If .CH_BARRES.NCR(1, i) > 0 Then
            ' Each row gives the fraction and the X and Y intensities at the load's start, then at
            ' its end. FRX1 and FRX2 are never set by ElasticAnalysis2D_zz, so they are written as
            ' 0 for its models.
            For j As Integer = 1 To .CH_BARRES.NCR(1, i)

              NbLoad += 1

              aStr = " " & FormatASCII(NbLoad)
              aStr &= FormatASCII(i)

              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.XFR1(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FRX1(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FRY1(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))

              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.XFR2(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FRX2(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))
              aStr &= FormatASCII(Mod_Tools.GetStringInUnit(.CH_BARRES.FRY2(1, j, i), Mod_Declarations.Enum_TypeOfVariable.None, False))

              _listText.Add(aStr)
            Next
          End If
        End With
      Next

      _listText.Add("#ENDBLOC")

    End If
    'ecriture du fichier ...
    Mod_AccesFiles.WriteToTextFile(System.IO.Path.ChangeExtension(FileName, "a3cm"), _listText)

  End Sub

#End Region

End Module
