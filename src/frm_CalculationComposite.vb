''' <summary>
''' Runs the composite-column design check for the member at tabMembers(indMemberEnCours) and shows
''' the results. On Load, results are shown only if the section was already calculated;
''' btn_Calculation_Click always runs the calculation again. Both paths follow the same order: add
''' self-weight to load case 0, build the combinations, run ULSChecking_CompositeSection and, if
''' allowed, FLS_options, then remove the weight. The result arrays GammaULS, indCombULS and
''' xSection are filled by the ULS check. Remplir_CriteresSection reads entries 0–5 of these arrays
''' and Remplir_CriteresStabilite reads entries 6–10. The two Paint handlers rebuild the M–N
''' interaction curves from the section routines on every repaint and do not depend on that state.
''' </summary>
Public Class frm_CalculationComposite

    ''' <summary>
    ''' Set by ULSChecking_CompositeSection and then ANDed with the fire verdict from FLS_options,
    ''' so it is True only when both passed.
    ''' </summary>
    Private IsSatisfied As Boolean                  'For fire calculation for RHS members
    ''' <summary>
    ''' Reset to True on Load and written by ULSChecking_CompositeSection. While it is False, fire
    ''' checking is skipped and the click handler shows the out-of-scope message with the limit of
    ''' 2.
    ''' </summary>
    Private lLimiteLambda As Boolean                'True if the calculation is possible with Eurocodes
    ''' <summary>
    ''' When False, only the first two stability rows are filled and the click handler reports the
    ''' column as unstable instead of finished.
    ''' </summary>
    Private lConverge As Boolean                    'For Ultimate Limit State checking if the calculaction was stopped by constant length or constant rotation
    ''' <summary>
    ''' Read only when lConverge is False; it decides whether the rotation text is appended to the
    ''' unstable message.
    ''' </summary>
    Private lRotationExcessive As Boolean    'For Ultimate Limit State checking, if lConverge=false, help to answer the reason of the calculation stop

    ''' <summary>
    ''' Filled by the ULS check. Entries 0–5 feed the section grid and 6–10 feed the stability grid.
    ''' A value below or equal to -1 marks a criterion that was not evaluated, and that row shows
    ''' dashes.
    ''' </summary>
    Private GammaULS() As Double = Nothing                      'Maximum utilisation factors for each ULS verification criterion
    ''' <summary>
    ''' The position along the member where each criterion peaks. Only the section rows display it,
    ''' in the x column.
    ''' </summary>
    Private xSection() As Double = Nothing                      'Longitudinal coordinate
    ''' <summary>
    ''' Zero-based combination indexes. The grids add 1 before display, so index 0 is labelled with
    ''' str_ULS followed by 01.
    ''' </summary>
    Private indCombULS() As Integer = Nothing                   'Index of the combination for which the utilisation factor is maximum
    Private ImperfectionULS() As Int16 = Nothing
    Private Const HLINE As Integer = 25
    ''' <summary>
    ''' Prefix for the combination labels in both grids; GestionLangue replaces it before the grids
    ''' are filled.
    ''' </summary>
    Private str_ULS As String = "ULS"

    ''' <summary>
    ''' English defaults. GestionLangue overwrites each one from the language file, and any string
    ''' it has not yet reached when a lookup fails keeps the text written here.
    ''' </summary>
    Private msg_NoCombination As String = "No loads combination has been defined. Do you want to generate Eurocode combinations ?"
    Private str_Yes As String = "Yes"
    Private str_No As String = "No"
    ''' <summary>
    ''' In Remplir_CriteresFeu the fire resistance period is concatenated straight after this text.
    ''' </summary>
    Private str_TotalYes As String = "The dimensions of the cross-section are satisfied"
    Private str_TotalNo As String = "The dimensions of the cross-section are not satisfied"

    Private str_Finished As String = "Calculation finished !"
    ''' <summary>
    ''' Shared by the fire verdict and by the slenderness message in the click handler.
    ''' </summary>
    Private str_OutOfScope As String = "Out of the scope of the software"

    Private str_Unstable As String = "The column is unstable"
    Private str_Rotation As String = "Excessive rotation"

    ''' <summary>
    ''' Number of intervals used to sample the axial force for the interaction curves. The arrays
    ''' run from 0 to NBPOINTS, so each curve has 2001 points.
    ''' </summary>
    Private Const NBPOINTS As Integer = 2000

    'Language management
    Private Sub GestionLangue()
        ' Loads the #FRMCALCULATIONCOMPOSITE block of the current language file into Msg, keyed by
        ' the labels used below.
        Dim xFR_LINES As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATIONCOMPOSITE")
        Dim Msg As New Dictionary(Of String, String)
        Dim tailleFont As Font
        Dim Font_Math_Symbol_12 As Font
        Dim Font_Math_Symbol As Font
        Dim Font_Math_Indice As Font

        xFR_LINES.CreationBloc(Msg)
        ' The first missing key throws and skips every later assignment, so earlier controls end
        ' up translated while later ones keep their current text, and one error box is shown.
        Try
            Me.Text = Msg("TITLE")
            btn_OK.Text = Msg("BTNOK")
            btn_Calculation.Text = Msg("BTNCALCULATION")
            grp_Section.Text = Msg("GRPSECTION")
            grp_Stability.Text = Msg("GRPSTABILITY")
            col_Section_Value.HeaderText = Msg("VALUE")
            col_Stability_Value.HeaderText = Msg("VALUE")
            col_Section_Combination.HeaderText = Msg("COMBINATION")
            col_Stability_Combination.HeaderText = Msg("COMBINATION")
            grp_Fire.Text = Msg("GRPFIRE")

            str_ULS = Msg("ULS")
            msg_NoCombination = Msg("NOCOMBINATION")
            str_Yes = Msg("YES")
            str_No = Msg("NO")
            str_TotalYes = Msg("TOTALYES")
            str_TotalNo = Msg("TOTALNO")
            str_Finished = Msg("FINISHED")
            str_OutOfScope = Msg("OUTOFSCOPE")
            str_Unstable = Msg("UNSTABLE")
            str_Rotation = Msg("ROTATION")

            grp_MyN.Text = Msg("MYNINTERACTION")
            grp_MzN.Text = Msg("MZNINTERACTION")


        Catch ex As Exception
            MsgBox("Error in loading language file " + FileMEMBER.Langue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
        End Try

        'Writing in multifonts (math symbol and indice)
        tailleFont = Me.Font
        ' The Symbol font draws the letter G as a Greek capital gamma. The small Arial font is
        ' used for the subscript that follows it.
        Font_Math_Symbol_12 = New Font("Symbol", 12, FontStyle.Regular)
        Font_Math_Symbol = New Font("Symbol", 10, FontStyle.Regular)
        Font_Math_Indice = New Font("Arial", 7, FontStyle.Regular)

        ' Each label is rebuilt by clearing it and then inserting two runs. Setting SelectionFont
        ' and SelectionCharOffset before assigning SelectedText applies them to the inserted text,
        ' so the gamma is drawn at 12 points and the subscript at 7 points, 3 pixels below the
        ' baseline.
        rtxt_N.Text = String.Empty
        rtxt_N.SelectionFont = Font_Math_Symbol_12
        rtxt_N.SelectedText = "G"
        rtxt_N.SelectionFont = Font_Math_Indice
        rtxt_N.SelectionCharOffset = -3
        rtxt_N.SelectedText = "N,max"

        rtxt_Vz.Text = String.Empty
        rtxt_Vz.SelectionFont = Font_Math_Symbol_12
        rtxt_Vz.SelectedText = "G"
        rtxt_Vz.SelectionFont = Font_Math_Indice
        rtxt_Vz.SelectionCharOffset = -3
        rtxt_Vz.SelectedText = "Vz,max"

        rtxt_Vy.Text = String.Empty
        rtxt_Vy.SelectionFont = Font_Math_Symbol_12
        rtxt_Vy.SelectedText = "G"
        rtxt_Vy.SelectionFont = Font_Math_Indice
        rtxt_Vy.SelectionCharOffset = -3
        rtxt_Vy.SelectedText = "Vy,max"

        rtxt_MyN.Text = String.Empty
        rtxt_MyN.SelectionFont = Font_Math_Symbol_12
        rtxt_MyN.SelectedText = "G"
        rtxt_MyN.SelectionFont = Font_Math_Indice
        rtxt_MyN.SelectionCharOffset = -3
        rtxt_MyN.SelectedText = "My,N,max"

        rtxt_MzN.Text = String.Empty
        rtxt_MzN.SelectionFont = Font_Math_Symbol_12
        rtxt_MzN.SelectedText = "G"
        rtxt_MzN.SelectionFont = Font_Math_Indice
        rtxt_MzN.SelectionCharOffset = -3
        rtxt_MzN.SelectedText = "Mz,N,max"

        rtxt_MyMzN.Text = String.Empty
        rtxt_MyMzN.SelectionFont = Font_Math_Symbol_12
        rtxt_MyMzN.SelectedText = "G"
        rtxt_MyMzN.SelectionFont = Font_Math_Indice
        rtxt_MyMzN.SelectionCharOffset = -3
        rtxt_MyMzN.SelectedText = "My,Mz,N,max"

        rtxt_by.Text = String.Empty
        rtxt_by.SelectionFont = Font_Math_Symbol_12
        rtxt_by.SelectedText = "G"
        rtxt_by.SelectionFont = Font_Math_Indice
        rtxt_by.SelectionCharOffset = -3
        rtxt_by.SelectedText = "by,max"

        rtxt_bz.Text = String.Empty
        rtxt_bz.SelectionFont = Font_Math_Symbol_12
        rtxt_bz.SelectedText = "G"
        rtxt_bz.SelectionFont = Font_Math_Indice
        rtxt_bz.SelectionCharOffset = -3
        rtxt_bz.SelectedText = "bz,max"

        rtxt_bMyN.Text = String.Empty
        rtxt_bMyN.SelectionFont = Font_Math_Symbol_12
        rtxt_bMyN.SelectedText = "G"
        rtxt_bMyN.SelectionFont = Font_Math_Indice
        rtxt_bMyN.SelectionCharOffset = -3
        rtxt_bMyN.SelectedText = "b,My,N,max"

        rtxt_bMzN.Text = String.Empty
        rtxt_bMzN.SelectionFont = Font_Math_Symbol_12
        rtxt_bMzN.SelectedText = "G"
        rtxt_bMzN.SelectionFont = Font_Math_Indice
        rtxt_bMzN.SelectionCharOffset = -3
        rtxt_bMzN.SelectedText = "b,Mz,N,max"

        rtxt_bMyMzN.Text = String.Empty
        rtxt_bMyMzN.SelectionFont = Font_Math_Symbol_12
        rtxt_bMyMzN.SelectedText = "G"
        rtxt_bMyMzN.SelectionFont = Font_Math_Indice
        rtxt_bMyMzN.SelectionCharOffset = -3
        rtxt_bMyMzN.SelectedText = "b,My,Mz,N,max"

        ' These headers are set to fixed text whatever the language. The whole satisfied header
        ' uses the 10-point Symbol font so its G matches the gamma in the labels.
        col_Section_x.HeaderText = "x (m)"
        col_Section_Satisfied.HeaderText = "G <= 1"
        col_Section_Satisfied.HeaderCell.Style.Font = Font_Math_Symbol

        col_Stability_Satisfied.HeaderText = "G <= 1"
        col_Stability_Satisfied.HeaderCell.Style.Font = Font_Math_Symbol

    End Sub

    Private Sub frm_CalculationComposite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without fire checking, the fire group is hidden and the form shrinks by the gap between
        ' the fire group and the OK button. Because btn_OK is anchored to the bottom, it moves up
        ' into the freed space.
        grp_Fire.Visible = tabMembers(indMemberEnCours).Fire.lCalculation
        If Not tabMembers(indMemberEnCours).Fire.lCalculation Then
            Me.Height = Me.Height - (btn_OK.Top - grp_Fire.Top)
        End If

        Dim lSatisfied As Boolean = True
        Dim FireOutOfScope As Boolean
        Dim period As Integer = 0
        Dim indComb As Integer

        ' Reset here so that a stale False from an earlier state cannot block the fire check. If
        ' the section was never calculated, nothing changes it.
        lLimiteLambda = True
        FireOutOfScope = False

        '=========================================================================================
        'LOADING
        '=========================================================================================

        'Uniquement si la section a déjà été calculée
        If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
            Dim Density As Double

            ' Density multiplied by Length gives the self-weight added to the axial force. For
            ' example, a density of 2.5 and a length of 4 add 10, and exactly the same 10 is
            ' subtracted after the checks.
            Density = tabMembers(indMemberEnCours).CompositeSection.density

            'Added of the weight on the axial force
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' The weight goes only into the first load case, and the value is changed in place
                ' on the shared member.
                With tabMembers(indMemberEnCours).LoadCases(0)
                    .AxialForce = .AxialForce + Density * tabMembers(indMemberEnCours).Length
                End With
            End If

            ' Combinations are built after the weight has been added, so every combination that
            ' uses load case 0 includes it.
            LoadsCombinationEL(tabMembers(indMemberEnCours))

            'Max ULS ratio determination
            ULSChecking_CompositeSection(tabMembers(indMemberEnCours), _
                                         Enum_NiveauDetailNDC.None, _
                                         False, _
                                         GammaULS, _
                                         indCombULS, _
                                         xSection, _
                                         ImperfectionULS, _
                                         IsSatisfied, _
                                         lLimiteLambda, _
                                         True, True, True, True, True, _
                                         lConverge, _
                                         lRotationExcessive)

            'Fire resistance determination if Lambda ok
            If tabMembers(indMemberEnCours).Fire.lCalculation Then
                ' Fire resistance is computed only while the slenderness is within the limit.
                ' lSatisfied, FireOutOfScope and period receive its results for use further down.
                If lLimiteLambda Then
                    FLS_options(tabMembers(indMemberEnCours), tabMembers(indMemberEnCours).CompositeSection.Section, False, tabMembers(indMemberEnCours).Fire, lSatisfied, FireOutOfScope, Enum_NiveauDetailNDC.None, period)
                    ' Folds the fire verdict into the overall verdict.
                    IsSatisfied = IsSatisfied AndAlso lSatisfied
                End If
            End If


            'Removing of the weight on the axial force
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' Subtracts the amount added above, so the stored load case is back to its entered
                ' value when the form is shown.
                With tabMembers(indMemberEnCours).LoadCases(0)
                    .AxialForce = .AxialForce - Density * tabMembers(indMemberEnCours).Length
                End With
            End If
        Else
            ' With no earlier calculation the fire text is blank. The grids below get empty rows,
            ' because the fill routines write values only when lCalculated is True.
            rtxt_Fire.Text = String.Empty
        End If

        '=========================================================================================
        'END OF LOADING
        '=========================================================================================
        GestionLangue()
        Remplir_CriteresSection()
        Remplir_CriteresStabilite()

        ' The fire verdict is shown only when results exist, fire checking is on and the
        ' slenderness was within the limit.
        If tabMembers(indMemberEnCours).CompositeSection.lCalculated AndAlso tabMembers(indMemberEnCours).Fire.lCalculation AndAlso lLimiteLambda Then
            Dim FireIsConcerned As Boolean

            'Do we have combinations to check
            FireIsConcerned = False
            ' Fire is relevant as soon as one checked fire combination carries any force. The scan
            ' stops at the first such combination.
            With tabMembers(indMemberEnCours)
                For indComb = 0 To .CombinaisonsELF.Count - 1
                    If .CombinaisonsELF.Item(indComb).IsChecked Then
                        If Not .CombinaisonsELF.Item(indComb).CheckIfNoForces() Then
                            FireIsConcerned = True
                            Exit For
                        End If
                    End If
                Next
            End With

            ' A fully encased element always gets a fire verdict, even when no checked fire
            ' combination carries load.
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased OrElse FireIsConcerned Then
                Remplir_CriteresFeu(FireOutOfScope, lSatisfied, period)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills six rows from GammaULS(0) to GammaULS(5). By the label positions, they are N, Vz, Vy,
    ''' My-N, Mz-N and My-Mz-N from top to bottom.
    ''' </summary>
    Private Sub Remplir_CriteresSection()
        Dim CheckFlexion As Boolean
        Dim indLine As Integer
        Dim nbLine As Integer

        grid_Section.Rows.Clear()

        'nbline : NZ, VY, VZ, My, Mz, NMyMz = 6 criteria
        nbLine = 5
        ' The bending-interaction rows, indexes 3 to 5, are shown only when the three rows above
        ' are all 1 or less. For example, GammaULS(2) = 1.02 leaves rows 3 to 5 as dashes.
        CheckFlexion = False
        If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
            If GammaULS(0) <= 1 AndAlso GammaULS(1) <= 1 AndAlso GammaULS(2) <= 1 Then
                CheckFlexion = True
            End If
        End If

        For indLine = 0 To nbLine
            grid_Section.Rows.Add()
            ' The row height equals the vertical spacing of the labels beside the grid, 79 − 54 =
            ' 25 pixels, so each row lines up with its label.
            grid_Section.Rows.Item(indLine).Height = rtxt_Vz.Location.Y - rtxt_N.Location.Y

            If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
                ' A value of -1 or lower means the criterion was not evaluated. The row then falls
                ' through to the dashes below.
                If GammaULS(indLine) > -1 Then
                    If indLine <= 2 OrElse CheckFlexion Then
                        grid_Section.Item(0, indLine).Value = GetStringInUnit(GammaULS(indLine), Enum_TypeOfVariable.None, False)

                        ' Index 0 becomes 1 and is formatted as 01; index 11 becomes 12, formatted
                        ' with no padding.
                        If indCombULS(indLine) + 1 < 10 Then
                            grid_Section.Item(1, indLine).Value = str_ULS & Format(indCombULS(indLine) + 1, "00")
                        Else
                            grid_Section.Item(1, indLine).Value = str_ULS & Format(indCombULS(indLine) + 1, "0")
                        End If

                        ' The position is converted to the current length unit.
                        grid_Section.Item(2, indLine).Value = GetStringInUnit(xSection(indLine), Enum_TypeOfVariable.Length, False)

                        ' A tolerance of 0.00001 counts a ratio such as 1.000005 as satisfied. A
                        ' ratio of 1.0001 gets the red No.
                        If Math.Abs(GammaULS(indLine) - 1) <= 0.00001 OrElse GammaULS(indLine) < 1 Then
                            grid_Section.Item(3, indLine).Style.ForeColor = Color.Black
                            grid_Section.Item(3, indLine).Value = str_Yes
                        Else
                            grid_Section.Item(3, indLine).Style.ForeColor = Color.Red
                            grid_Section.Item(3, indLine).Value = str_No
                        End If

                        ' Skips the dash filling, which is reached only by rows that were not
                        ' evaluated or are gated off.
                        Continue For
                    End If
                End If
                ' Rows are filled only after a calculation. Before that they stay empty rather
                ' than showing dashes.
                grid_Section.Item(0, indLine).Value = "-"
                grid_Section.Item(1, indLine).Value = "-"
                grid_Section.Item(2, indLine).Value = "-"
                grid_Section.Item(3, indLine).Value = "-"

            End If
        Next indLine

        grid_Section.ClearSelection()
        ' Sizes the grid to the header plus six rows of label spacing and 2 pixels of border,
        ' because scroll bars are turned off.
        grid_Section.Height = grid_Section.ColumnHeadersHeight + 6 * (rtxt_Vz.Location.Y - rtxt_N.Location.Y) + 2
    End Sub

    ''' <summary>
    ''' Fills five rows from GammaULS(6) to GammaULS(10): buckling about y and about z, then the
    ''' three buckling interactions, in the order of the labels beside the grid.
    ''' </summary>
    Private Sub Remplir_CriteresStabilite()
        Dim CheckBuckling As Boolean
        Dim indLine As Integer
        Dim nbLine As Integer

        grid_Stability.Rows.Clear()

        nbLine = 4
        ' Uses the same gate as the section grid: the three section ratios in entries 0 to 2 must
        ' all be 1 or less.
        CheckBuckling = False
        If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
            If GammaULS(0) <= 1 AndAlso GammaULS(1) <= 1 AndAlso GammaULS(2) <= 1 Then
                CheckBuckling = True
            End If
        End If

        For indLine = 0 To nbLine
            grid_Stability.Rows.Add()

            ' The row height is the label spacing, 87 − 63 = 24 pixels.
            grid_Stability.Rows.Item(indLine).Height = rtxt_bz.Location.Y - rtxt_by.Location.Y
            If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
                If GammaULS(6 + indLine) > -1 Then
                    ' AndAlso binds tighter than OrElse. The two buckling rows are therefore
                    ' always filled, while the interaction rows need both the gate and
                    ' convergence.
                    If indLine <= 1 OrElse CheckBuckling AndAlso lConverge Then

                        grid_Stability.Item(0, indLine).Value = GetStringInUnit(GammaULS(6 + indLine), Enum_TypeOfVariable.None, False)

                        ' Formats the combination number the same way as the section grid. This
                        ' grid has no position column.
                        If indCombULS(6 + indLine) + 1 < 10 Then
                            grid_Stability.Item(1, indLine).Value = str_ULS & Format(indCombULS(6 + indLine) + 1, "00")
                        Else
                            grid_Stability.Item(1, indLine).Value = str_ULS & Format(indCombULS(6 + indLine) + 1, "0")
                        End If


                        ' Uses the same 0.00001 tolerance around 1 as the section grid.
                        If Math.Abs(GammaULS(6 + indLine) - 1) <= 0.00001 OrElse GammaULS(6 + indLine) < 1 Then
                            grid_Stability.Item(2, indLine).Style.ForeColor = Color.Black
                            grid_Stability.Item(2, indLine).Value = str_Yes
                        Else
                            grid_Stability.Item(2, indLine).Style.ForeColor = Color.Red
                            grid_Stability.Item(2, indLine).Value = str_No
                        End If

                        Continue For
                    End If
                End If
                grid_Stability.Item(0, indLine).Value = "-"
                grid_Stability.Item(1, indLine).Value = "-"
                grid_Stability.Item(2, indLine).Value = "-"
            End If
        Next indLine

        grid_Stability.ClearSelection()
        ' Sizes the grid to the header plus five rows and 2 pixels of border.
        grid_Stability.Height = grid_Stability.ColumnHeadersHeight + 5 * (rtxt_bz.Location.Y - rtxt_by.Location.Y) + 2
    End Sub

    ''' <summary>
    ''' Returns True when the calculation may go on. If the required combinations exist, no prompt
    ''' is shown and the default Yes is returned. A prompt appears when there are no ULS
    ''' combinations, or when fire checking is on and there are no fire combinations.
    ''' </summary>
    Private Function CheckIfNoCombination() As Boolean
        Dim Choix As DialogResult = Windows.Forms.DialogResult.Yes         'Yes = by default
        With tabMembers(indMemberEnCours)
            If .CombinaisonsELU.Count = 0 OrElse (.Fire.lCalculation AndAlso .CombinaisonsELF.Count = 0) Then
                frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = msg_NoCombination
                frm_MsgBoxYesNo.Text = Me.Text
                frm_MsgBoxYesNo.Icon = Me.Icon
                ' Answering Yes generates the ULS, SLS and fire combination lists together. Any
                ' other answer returns False and stops the click handler.
                Choix = frm_MsgBoxYesNo.ShowDialog()
                If Choix = Windows.Forms.DialogResult.Yes Then
                    AutoGenerateEL(.CombinaisonsELU, .CombinaisonsELS, .CombinaisonsELF)
                End If
            End If
        End With
        Return (Choix = Windows.Forms.DialogResult.Yes)

    End Function

    ''' <summary>
    ''' Only the four listed element types receive text; any other type leaves rtxt_Fire as it was.
    ''' Out-of-scope takes precedence over the verdict. For example, a satisfied check with a period
    ''' of 60 shows str_TotalYes followed directly by 60.
    ''' </summary>
    Private Sub Remplir_CriteresFeu(ByVal lFireOutOfRange As Boolean, _
                                    ByVal FireIsSatisfied As Boolean, _
                                    ByVal period As Integer)

        Select Case tabMembers(indMemberEnCours).ElementType
            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased, Enum_ElementTypes.Circular_I, Enum_ElementTypes.CHS_I
                If lFireOutOfRange Then
                    rtxt_Fire.Text = str_OutOfScope
                Else
                    If FireIsSatisfied Then
                        rtxt_Fire.Text = str_TotalYes & period
                    Else
                        rtxt_Fire.Text = str_TotalNo
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Runs the full calculation again from the current input. Unlike Load, it first makes sure
    ''' combinations exist, marks the member as modified and calculated, and reports the outcome in
    ''' a message box.
    ''' </summary>
    Private Sub btn_Calculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Calculation.Click
        Dim lSatisfied As Boolean = True
        Dim FireOutOfScope As Boolean
        Dim period As Integer = 0
        Dim Density As Double
        Dim FireIsConcerned As Boolean
        Dim indComb As Integer

        'Verification that at least one combination exists
        If Not CheckIfNoCombination() Then Exit Sub

        'Density determination
        Density = tabMembers(indMemberEnCours).CompositeSection.density
        ' Stays False unless FLS_options runs and sets it.
        FireOutOfScope = False

        'Added of the weight on the axial force
        If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
            ' The weight is added before the combinations are built and removed at the very end of
            ' the handler, on both branches.
            With tabMembers(indMemberEnCours).LoadCases(0)
                .AxialForce = .AxialForce + Density * tabMembers(indMemberEnCours).Length
            End With
        End If
        LoadsCombinationEL(tabMembers(indMemberEnCours))
        ' Decided before the ULS check, with the same rule as in Load: the first checked fire
        ' combination that carries forces is enough.
        FireIsConcerned = False
        With tabMembers(indMemberEnCours)
            If .Fire.lCalculation Then

                For indComb = 0 To .CombinaisonsELF.Count - 1
                    If .CombinaisonsELF.Item(indComb).IsChecked Then
                        If Not .CombinaisonsELF.Item(indComb).CheckIfNoForces() Then
                            FireIsConcerned = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End With

        'Max ULS ratio determination
        ULSChecking_CompositeSection(tabMembers(indMemberEnCours), _
                                                 Enum_NiveauDetailNDC.None, _
                                                 False, _
                                                 GammaULS, _
                                                 indCombULS, _
                                                 xSection, _
                                                 ImperfectionULS, _
                                                 IsSatisfied, _
                                                 lLimiteLambda, _
                                                 True, True, True, True, True, _
                                                 lConverge, _
                                                 lRotationExcessive)

        ' The slenderness result from the ULS check decides which branch runs. Fire checking and
        ' the convergence messages happen only inside the limit.
        If lLimiteLambda Then

            'Fire resistance determination
            If tabMembers(indMemberEnCours).Fire.lCalculation Then
                FLS_options(tabMembers(indMemberEnCours), tabMembers(indMemberEnCours).CompositeSection.Section, False, tabMembers(indMemberEnCours).Fire, lSatisfied, FireOutOfScope, Enum_NiveauDetailNDC.None, period)
                IsSatisfied = IsSatisfied AndAlso lSatisfied
            End If

            ' Setting lCalculated means the next time this form opens, Load recomputes and shows
            ' these results.
            tabMembers(indMemberEnCours).IsModified()
            tabMembers(indMemberEnCours).CompositeSection.lCalculated = True

            Remplir_CriteresSection()
            Remplir_CriteresStabilite()
            ' When no fire verdict applies, the text is cleared so that a verdict from an earlier
            ' run does not remain.
            If tabMembers(indMemberEnCours).Fire.lCalculation AndAlso (tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.FullyEncased OrElse FireIsConcerned) Then
                Remplir_CriteresFeu(FireOutOfScope, lSatisfied, period)
            Else
                rtxt_Fire.Text = String.Empty
            End If

            ' lConverge reports whether the stability iteration finished. When it did not,
            ' lRotationExcessive adds the reason.
            If lConverge Then
                MsgBox(str_Finished, vbInformation + vbApplicationModal, Me.Text)
            Else
                If lRotationExcessive Then
                    MsgBox(str_Unstable & " (" & str_Rotation & ")", vbCritical + vbApplicationModal, Me.Text)
                Else
                    MsgBox(str_Unstable, vbCritical + vbApplicationModal, Me.Text)
                End If
            End If

        Else
            ' Even out of scope, the member is marked calculated and the grids are filled with
            ' whatever ratios the ULS check returned.
            tabMembers(indMemberEnCours).IsModified()
            tabMembers(indMemberEnCours).CompositeSection.lCalculated = True

            Remplir_CriteresSection()
            Remplir_CriteresStabilite()

            If tabMembers(indMemberEnCours).Fire.lCalculation Then
                rtxt_Fire.Text = String.Empty
            End If

            ' Titled with the software name instead of the form title. It states the slenderness
            ' limit of 2 that stopped the fire and stability reporting.
            MsgBox(str_OutOfScope & " : " & ChrW(955) & " > 2", vbCritical + vbApplicationModal, InformationMEMBER.SoftwareName)
        End If

        'Removing of the weight on the axial force
        If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
            ' Restores the axial force of load case 0 to its entered value.
            With tabMembers(indMemberEnCours).LoadCases(0)
                .AxialForce = .AxialForce - Density * tabMembers(indMemberEnCours).Length
            End With
        End If
    End Sub

    ''' <summary>
    ''' Samples the axial force from 0 to ApMax in 2001 steps and calls the My routine for the
    ''' element type at each step; the last output fills Nbp. It then searches for the non-zero
    ''' force Np at which Nbp returns to its zero-force value Nbp(0). The curve value at Np/2 is
    ''' passed to DrawMNInteraction together with Np and the sampled curve. All of this is
    ''' recomputed on every repaint.
    ''' </summary>
    Private Sub img_MyN_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_MyN.Paint
        Dim lPlageEgale As Boolean

        Dim ApMax As Double
        Dim MyValue As Double
        Dim Np As Double
        Dim A, Ap, Mp As Double
        Dim Mnew As Double
        Dim Mother As Double
        Dim Indice1, Indice11 As Integer

        With tabMembers(indMemberEnCours)
            ' The top of the sampled axial-force range, from NplRd with the arguments shown.
            ApMax = .CompositeSection.NplRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, 0.0#, 1.0#, 0.0#)
            ' In Visual Basic the bound NBPOINTS is the upper index, so each array holds NBPOINTS
            ' + 1 values.
            Dim P(NBPOINTS) As Double
            Dim M(NBPOINTS) As Double
            Dim Nbp(NBPOINTS) As Double

            For Indice1 = 0 To NBPOINTS
                ' For example, with ApMax = 5000 the step is 2.5, and index 1000 samples 2500.
                P(Indice1) = Indice1 / NBPOINTS * ApMax

                Select Case .ElementType
                    Case Enum_ElementTypes.FullyEncased
                        ' M receives the fifth output of each routine, and Nbp receives the last
                        ' output, which is the one plotted.
                        FullyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.PartiallyEncased
                        PartiallyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.CHS_I
                        CircularSection_MyNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0.0#, 1, 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.Circular_I
                        CircularSection_MyNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                End Select

            Next Indice1
            ' The search starts at index 2 and compares neighbours (1,2), (2,3), and so on. Index
            ' 0 is the reference value and would match itself trivially.
            Indice11 = 2
            Do
                ' IsEqual on the ratio to Nbp(0) counts a sample that already matches the
                ' reference as the answer, with no interpolation.
                If IsEqual(Nbp(Indice11 - 1) / Nbp(0), 1) Then
                    Np = P(Indice11 - 1)
                    Exit Do
                ElseIf IsEqual(Nbp(Indice11) / Nbp(0), 1) Then
                    Np = P(Indice11)
                    Exit Do
                ElseIf IsSmaller((Nbp(Indice11 - 1) - Nbp(0)) * (Nbp(Indice11) - Nbp(0)), 0) Then
                    A = P(Indice11 - 1)
                    MyValue = Nbp(Indice11 - 1)
                    Ap = P(Indice11)
                    Mp = Nbp(Indice11)
                    lPlageEgale = False
                    While lPlageEgale = False
                        ' Linear interpolation between (A, MyValue) and (Ap, Mp) for the force
                        ' where the value equals Nbp(0). With A=100, MyValue=12, Ap=102, Mp=8 and
                        ' Nbp(0)=10, this gives Np = (2/4)·(−2) + 102 = 101.
                        Np = (Nbp(0) - Mp) / (MyValue - Mp) * (A - Ap) + Ap

                        Select Case .ElementType
                            Case Enum_ElementTypes.FullyEncased
                                ' Evaluates the section at the estimate. Only the last output,
                                ' Mnew, is used; Mother is discarded.
                                FullyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0, Mother, Mnew)
                            Case Enum_ElementTypes.PartiallyEncased
                                PartiallyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0, Mother, Mnew)
                            Case Enum_ElementTypes.CHS_I
                                CircularSection_MyNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0.0#, 1, 0, Mother, Mnew)
                            Case Enum_ElementTypes.Circular_I
                                CircularSection_MyNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0, Mother, Mnew)
                        End Select

                        ' The loop repeats until IsEqual accepts Mnew as equal to Nbp(0).
                        lPlageEgale = IsEqual(Mnew / Nbp(0), 1)
                        If lPlageEgale = False Then
                            ' The end that moves depends on which side of Nbp(0) MyValue lies: the
                            ' A end when MyValue is below Nbp(0), otherwise the Ap end.
                            If MyValue < Nbp(0) Then
                                A = Np
                                MyValue = Mnew
                            Else
                                Ap = Np
                                Mp = Mnew
                            End If
                        End If

                    End While
                    Exit Do
                End If
                ' If no crossing is found up to NBPOINTS, Np keeps its default of 0 and the
                ' mid-point evaluation below uses zero axial force.
                Indice11 = Indice11 + 1
            Loop While Indice11 <= NBPOINTS

            ' Evaluates the section at half of Np and reuses MyValue to hold the result, which the
            ' drawing call then receives as the curve's peak value.
            Select Case .ElementType
                Case Enum_ElementTypes.FullyEncased
                    FullyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0, Mother, MyValue)
                Case Enum_ElementTypes.PartiallyEncased
                    PartiallyEncasedSection_MyNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0, Mother, MyValue)
                Case Enum_ElementTypes.CHS_I
                    CircularSection_MyNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0.0#, 1, 0, Mother, MyValue)
                Case Enum_ElementTypes.Circular_I
                    CircularSection_MyNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0, Mother, MyValue)
            End Select

            'Trace de l'interaction choisie
            DrawMNInteraction(P, Nbp, img_MyN.ClientRectangle.Width, img_MyN.ClientRectangle.Height, "My", False, Np, MyValue, e.Graphics, 0, 0)
        End With
    End Sub

    ''' <summary>
    ''' Works the same way as img_MyN_Paint but calls the Mz routines for each element type and
    ''' holds the running value in mz. It samples 2001 forces, searches for Np where the last output
    ''' returns to Nbp(0), evaluates the section at Np/2 and passes the result to DrawMNInteraction.
    ''' </summary>
    Private Sub img_MzN_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles img_MzN.Paint
        Dim lPlageEgale As Boolean

        Dim ApMax As Double
        Dim mz As Double
        Dim Np As Double
        Dim A, Ap, Mp As Double
        Dim Mnew As Double
        Dim Mother As Double

        Dim Indice1, Indice11 As Integer

        With tabMembers(indMemberEnCours)
            ' Uses the same axial-force range as the My curve, so both plots share the sampling of
            ' forces.
            ApMax = .CompositeSection.NplRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, 0.0#, 1.0#, 0.0#)
            Dim P(NBPOINTS) As Double
            Dim M(NBPOINTS) As Double
            Dim Nbp(NBPOINTS) As Double

            For Indice1 = 0 To NBPOINTS
                P(Indice1) = Indice1 / NBPOINTS * ApMax


                Select Case .ElementType
                    Case Enum_ElementTypes.FullyEncased
                        FullyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.PartiallyEncased
                        PartiallyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.CHS_I
                        CircularSection_MzNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0.0#, 1, 0, M(Indice1), Nbp(Indice1))
                    Case Enum_ElementTypes.Circular_I
                        CircularSection_MzNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, P(Indice1), 0, M(Indice1), Nbp(Indice1))
                End Select

            Next Indice1
            ' Starts at the pair (1,2) to avoid the trivial match at index 0.
            Indice11 = 2
            Do
                If IsEqual(Nbp(Indice11 - 1) / Nbp(0), 1) Then
                    Np = P(Indice11 - 1)
                    Exit Do
                ElseIf IsEqual(Nbp(Indice11) / Nbp(0), 1) Then
                    Np = P(Indice11)
                    Exit Do
                ElseIf IsSmaller((Nbp(Indice11 - 1) - Nbp(0)) * (Nbp(Indice11) - Nbp(0)), 0) Then
                    A = P(Indice11 - 1)
                    mz = Nbp(Indice11 - 1)
                    Ap = P(Indice11)
                    Mp = Nbp(Indice11)
                    lPlageEgale = False
                    While lPlageEgale = False
                        ' The same linear interpolation as the My curve. For example, A=50, mz=6,
                        ' Ap=52, Mp=4 and Nbp(0)=5 give Np = 0.5·(−2) + 52 = 51.
                        Np = (Nbp(0) - Mp) / (mz - Mp) * (A - Ap) + Ap
                        Select Case .ElementType
                            Case Enum_ElementTypes.FullyEncased
                                FullyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0, Mother, Mnew)
                            Case Enum_ElementTypes.PartiallyEncased
                                PartiallyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0.0#, Mother, Mnew)
                            Case Enum_ElementTypes.CHS_I
                                CircularSection_MzNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0.0#, 1, 0, Mother, Mnew)
                            Case Enum_ElementTypes.Circular_I
                                CircularSection_MzNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np, 0.0#, Mother, Mnew)
                        End Select

                        lPlageEgale = IsEqual(Mnew / Nbp(0), 1)
                        If lPlageEgale = False Then
                            ' The A end moves when mz is below Nbp(0); otherwise the Ap end moves.
                            If mz < Nbp(0) Then
                                A = Np
                                mz = Mnew
                            Else
                                Ap = Np
                                Mp = Mnew
                            End If
                        End If

                    End While
                    Exit Do
                End If
                Indice11 = Indice11 + 1
            Loop While Indice11 <= NBPOINTS

            'Trace de l'interaction choisie
            Select Case .ElementType
                ' Half of Np gives the point whose value is stored in mz and passed to
                ' DrawMNInteraction.
                Case Enum_ElementTypes.FullyEncased
                    FullyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0, Mother, mz)
                Case Enum_ElementTypes.PartiallyEncased
                    PartiallyEncasedSection_MzNVRd(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0.0#, Mother, mz)
                Case Enum_ElementTypes.CHS_I
                    CircularSection_MzNVRd_CHS(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0.0#, 1, 0, Mother, mz)
                Case Enum_ElementTypes.Circular_I
                    CircularSection_MzNVRd_Circulaire(tabMembers(indMemberEnCours), .Gamma.GammaM0, Np / 2, 0.0#, Mother, mz)
            End Select
            ' The axis text Mz is the only difference from the My drawing call.
            DrawMNInteraction(P, Nbp, img_MzN.ClientRectangle.Width, img_MzN.ClientRectangle.Height, "Mz", False, Np, mz, e.Graphics, 0, 0)
        End With
    End Sub
End Class
