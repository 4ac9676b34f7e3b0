' Shows and recomputes the ultimate-limit-state, stability and optional fire results for the
' member at index indMemberEnCours of tabMembers. On load, and again when the calculation button
' is pressed, the member's self-weight is added to its first load case, the load combinations are
' built, and the ULS check fills the result arrays GammaULS, indCombULS and xSection. The fire
' check runs only when it is enabled and lLimiteLambda is still True after the ULS check, and the
' weight is then taken off again so the load case returns to its input value. GestionLangue must
' run before the grid-filling methods, which print the localized strings it sets. The grids read
' the result arrays by fixed positions: 0 to 5 for the cross-section and 6 to 10 for stability.
Imports System.Math
Partial Public Class frm_CalculationComposite

    'Results of the calculation

    'Texts

    Private Sub GestionLangue()
        'Declaration of variable
        Dim File As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCALCULATIONCOMPOSITE")
        ' CreationBloc fills this dictionary with the key/value pairs of the language block named
        ' above, and each key below is looked up directly.
        Dim Bloc As New Dictionary(Of String, String)

        'Creation of the block "Window"
        File.CreationBloc(Bloc)
        ' A missing key makes the dictionary indexer throw, so every assignment after it is
        ' skipped and keeps its previous value; the user gets a single message that names the
        ' language file.
        Try
            Me.Text = Bloc("TITLE")
            btn_OK.Text = Bloc("BTNOK")
            btn_Calculation.Text = Bloc("BTNCALCULATION")
            grp_Section.Text = Bloc("GRPSECTION")
            grp_Stability.Text = Bloc("GRPSTABILITY")
            col_Section_Value.HeaderText = Bloc("VALUE")
            col_Stability_Value.HeaderText = Bloc("VALUE")
            col_Section_Combination.HeaderText = Bloc("COMBINATION")
            col_Stability_Combination.HeaderText = Bloc("COMBINATION")
            grp_Fire.Text = Bloc("GRPFIRE")

            str_ULS = Bloc("ULS")
            msg_NoCombination = Bloc("NOCOMBINATION")

            str_Yes = Bloc("YES")
            str_No = Bloc("NO")
            str_TotalYes = Bloc("TOTALYES")
            str_TotalNo = Bloc("TOTALNO")

            str_Finished = Bloc("FINISHED")

            str_OutOfScope = Bloc("OUTOFSCOPE")
            str_Unstable = Bloc("UNSTABLE")
            str_Rotation = Bloc("ROTATION")
        Catch ex As Exception
            MsgBox("Error in loading language file " & FileMEMBER.Langue, MsgBoxStyle.Critical, Me.Text)
        End Try

        'Initialization

        Dim FntPolice As Font = Me.Font
        ' In the Symbol font the letter G is drawn as the Greek capital gamma, which is the Γ of
        ' the check ratios shown in the labels and in the "satisfied" column headers.
        Dim FntSymbol12 As New Font("Symbol", 12, FontStyle.Regular)
        Dim FntSymbol10 As New Font("Symbol", 10, FontStyle.Regular)
        Dim FntSmall As New Font("Arial", 7, FontStyle.Regular)

        ' Each label is rebuilt from empty. SelectedText inserts at the caret with the current
        ' SelectionFont and offset, so the font is set before each insert: first a 12-point Γ,
        ' then the subscript in 7-point Arial lowered by 3 pixels. The other labels below follow
        ' the same pattern.
        rtxt_N.Text = String.Empty
        rtxt_N.SelectionFont = FntSymbol12
        rtxt_N.SelectedText = "G"
        rtxt_N.SelectionFont = FntSmall
        rtxt_N.SelectionCharOffset = -3
        rtxt_N.SelectedText = "N,max"

        rtxt_Vz.Text = String.Empty
        rtxt_Vz.SelectionFont = FntSymbol12
        rtxt_Vz.SelectedText = "G"
        rtxt_Vz.SelectionFont = FntSmall
        rtxt_Vz.SelectionCharOffset = -3
        rtxt_Vz.SelectedText = "Vz,max"

        rtxt_Vy.Text = String.Empty
        rtxt_Vy.SelectionFont = FntSymbol12
        rtxt_Vy.SelectedText = "G"
        rtxt_Vy.SelectionFont = FntSmall
        rtxt_Vy.SelectionCharOffset = -3
        rtxt_Vy.SelectedText = "Vy,max"

        rtxt_MyN.Text = String.Empty
        rtxt_MyN.SelectionFont = FntSymbol12
        rtxt_MyN.SelectedText = "G"
        rtxt_MyN.SelectionFont = FntSmall
        rtxt_MyN.SelectionCharOffset = -3
        rtxt_MyN.SelectedText = "My,N,max"

        rtxt_MzN.Text = String.Empty
        rtxt_MzN.SelectionFont = FntSymbol12
        rtxt_MzN.SelectedText = "G"
        rtxt_MzN.SelectionFont = FntSmall
        rtxt_MzN.SelectionCharOffset = -3
        rtxt_MzN.SelectedText = "Mz,N,max"

        rtxt_MyMzN.Text = String.Empty
        rtxt_MyMzN.SelectionFont = FntSymbol12
        rtxt_MyMzN.SelectedText = "G"
        rtxt_MyMzN.SelectionFont = FntSmall
        rtxt_MyMzN.SelectionCharOffset = -3
        rtxt_MyMzN.SelectedText = "My,Mz,N,max"

        rtxt_by.Text = String.Empty
        rtxt_by.SelectionFont = FntSymbol12
        rtxt_by.SelectedText = "G"
        rtxt_by.SelectionFont = FntSmall
        rtxt_by.SelectionCharOffset = -3
        rtxt_by.SelectedText = "by,max"

        rtxt_bz.Text = String.Empty
        rtxt_bz.SelectionFont = FntSymbol12
        rtxt_bz.SelectedText = "G"
        rtxt_bz.SelectionFont = FntSmall
        rtxt_bz.SelectionCharOffset = -3
        rtxt_bz.SelectedText = "bz,max"

        rtxt_bMyN.Text = String.Empty
        rtxt_bMyN.SelectionFont = FntSymbol12
        rtxt_bMyN.SelectedText = "G"
        rtxt_bMyN.SelectionFont = FntSmall
        rtxt_bMyN.SelectionCharOffset = -3
        rtxt_bMyN.SelectedText = "b,My,N,max"

        rtxt_bMzN.Text = String.Empty
        rtxt_bMzN.SelectionFont = FntSymbol12
        rtxt_bMzN.SelectedText = "G"
        rtxt_bMzN.SelectionFont = FntSmall
        rtxt_bMzN.SelectionCharOffset = -3
        rtxt_bMzN.SelectedText = "b,Mz,N,max"

        rtxt_bMyMzN.Text = String.Empty
        rtxt_bMyMzN.SelectionFont = FntSymbol12
        rtxt_bMyMzN.SelectedText = "G"
        rtxt_bMyMzN.SelectionFont = FntSmall
        rtxt_bMyMzN.SelectionCharOffset = -3
        rtxt_bMyMzN.SelectedText = "b,My,Mz,N,max"

        'Mise en place des X
        col_Section_x.HeaderText = "x (m)"

        'Mise en place des G
        col_Section_Satisfied.HeaderText = "G <= 1"
        ' The Symbol font makes the leading G of this header display as Γ.
        col_Section_Satisfied.HeaderCell.Style.Font = FntSymbol10

        col_Stability_Satisfied.HeaderText = "G <= 1"
        col_Stability_Satisfied.HeaderCell.Style.Font = FntSymbol10


    End Sub

    ''' <summary>
    ''' Runs the full check at once for an already calculated member, so reopening the form shows
    ''' current results, and then fills the grids.
    ''' </summary>
    Private Sub frm_CalculationComposite_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Visualization of the fire's parameters
        grp_Fire.Visible = tabMembers(indMemberEnCours).Fire.lCalculation
        If Not tabMembers(indMemberEnCours).Fire.lCalculation Then
            ' Without fire results, the form is shortened by the gap between the top of the fire
            ' group and the OK button, which removes the hidden group's band.
            Me.Height = Me.Height - (btn_OK.Top - grp_Fire.Top)
        End If

        'Initialization
        Dim lSatisfiedFire As Boolean = True
        Dim lPeriod As Integer = 0
        ' Reset before the check. The fire check and the fire display below are only reached while
        ' this flag is still True afterwards.
        lLimiteLambda = True

        'In order to determine if there are any combination of load
        If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
            'We take into account the weight of the element, if necessary
            Dim weight As Double = CType(tabMembers(indMemberEnCours).CompositeSection, cls_CompositeSection).density()
            ' The self-weight force is density() times Length. For example, 0.5 × 4 adds 2 to the
            ' axial force of load case 0, so the member must have at least one load case.
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                Dim LC As cls_LoadCase = CType(tabMembers(indMemberEnCours).LoadCases(0), cls_LoadCase)
                LC.AxialForce += weight * tabMembers(indMemberEnCours).Length
            End If

            'Determining the serviceability limit states
            Call LoadsCombinationELs(tabMembers(indMemberEnCours))
            ' The result arrays, IsSatisfied, lConverge and lRotationExcessive are passed here and
            ' read afterwards by the fill methods and the message logic.
            Call ULSChecking_CompositeSection(tabMembers(indMemberEnCours), Enum_NiveauDetailNDC.ModeSimple, GammaULS, indCombULS, xSection, ImperfectionULS, IsSatisfied, lLimiteLambda, , , , , , lConverge, lRotationExcessive)

            ' The fire check runs only when it is enabled and the slenderness flag is still True.
            If tabMembers(indMemberEnCours).Fire.lCalculation AndAlso lLimiteLambda Then
                Call FLS_options(tabMembers(indMemberEnCours), tabMembers(indMemberEnCours).CompositeSection.Section, tabMembers(indMemberEnCours).Fire, tabMembers(indMemberEnCours).Fire.Material, lSatisfiedFire, , lPeriod)
                'The verification of the ULS is independant of the fire's verification : both must be satisfied.
                IsSatisfied = (IsSatisfied AndAlso lSatisfiedFire)
            End If

            'Initial axial force of the column
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' Removes exactly the amount added before the checks, so load case 0 keeps its
                ' input axial force between calculations.
                Dim LC As cls_LoadCase = CType(tabMembers(indMemberEnCours).LoadCases(0), cls_LoadCase)
                LC.AxialForce -= weight * tabMembers(indMemberEnCours).Length
            End If
        Else
            'The element has not been calculated yet
            rtxt_Fire.Text = String.Empty
        End If

        'Displays all lines
        Call GestionLangue()
        ' Placed after GestionLangue because both fill methods write str_ULS, str_Yes and str_No
        ' into the cells.
        Call Remplir_CriteresSection()
        Call Remplir_CriteresStabilite()

        ' Same conditions as the fire check above, so lSatisfiedFire and lPeriod hold real fire
        ' results here.
        If (tabMembers(indMemberEnCours).CompositeSection.lCalculated AndAlso tabMembers(indMemberEnCours).Fire.lCalculation AndAlso lLimiteLambda) Then
            Call Remplir_CriteresFeu(lSatisfiedFire, lPeriod)
        End If

    End Sub

#Region "Remplir_CriteresSection : Method to fill the grid of the results of the cross-section verification of the column"
    Private Sub Remplir_CriteresSection()

        'Initialization
        grid_Section.Rows.Clear()
        ' Six rows, 0 to 5, one for each cross-section ratio GammaULS(0..5). Each row matches one
        ' label from rtxt_N to rtxt_MyMzN.
        Dim lNiveauMax As Integer = 5
        ' This local value covers only the first three ratios. It decides whether rows 3 to 5 are
        ' shown at all.
        Dim IsSatisfied As Boolean = (tabMembers(indMemberEnCours).CompositeSection.lCalculated AndAlso GammaULS(0) <= 1 AndAlso GammaULS(1) <= 1 AndAlso GammaULS(2) <= 1)

        'Filling of grid_Section grid
        For lNiveau As Integer = 0 To lNiveauMax

            grid_Section.Rows.Add()    'Add of one line

            'Increase of the cell's height
            grid_Section.Rows(lNiveau).Height = rtxt_Vz.Location.Y - rtxt_N.Location.Y

            ' For a member that has not been calculated, the rows stay empty.
            If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
                ' A ratio of -1 or less fills the row with dashes. Rows 3 to 5 also show dashes
                ' unless ratios 0 to 2 are all at most 1.
                If GammaULS(lNiveau) > -1 AndAlso (lNiveau <= 2 OrElse IsSatisfied) Then
                    grid_Section(0, lNiveau).Value = GetStringInUnit(GammaULS(lNiveau))
                    ' The combination number is the index plus one, padded to two digits: index 4
                    ' gives "05" and index 11 gives "12".
                    If indCombULS(lNiveau) + 1 < 10 Then
                        grid_Section(1, lNiveau).Value = str_ULS & Format(indCombULS(lNiveau) + 1, "00")
                    Else
                        grid_Section(1, lNiveau).Value = str_ULS & Format(indCombULS(lNiveau) + 1, "0")
                    End If
                    grid_Section(2, lNiveau).Value = GetStringInUnit(xSection(lNiveau), Enum_TypeOfVariable.Length)
                    ' Values within 1e-6 of 1 count as satisfied, so 1.0000005 shows str_Yes in
                    ' black. A value of 1.01 shows str_No in red.
                    If Math.Abs(GammaULS(lNiveau) - 1) <= (0.000001) OrElse GammaULS(lNiveau) < 1 Then
                        grid_Section(3, lNiveau).Style.ForeColor = Color.Black
                        grid_Section(3, lNiveau).Value = str_Yes
                    Else
                        grid_Section(3, lNiveau).Style.ForeColor = Color.Red
                        grid_Section(3, lNiveau).Value = str_No
                    End If
                Else
                    grid_Section(0, lNiveau).Value = "-"
                    grid_Section(1, lNiveau).Value = "-"
                    grid_Section(2, lNiveau).Value = "-"
                    grid_Section(3, lNiveau).Value = "-"
                End If
            End If
        Next lNiveau

        grid_Section.ClearSelection()

        ' The grid height is the header plus six rows of the label spacing plus 2 pixels, so it
        ' lines up with the labels and shows no scroll bar.
        grid_Section.Height = grid_Section.ColumnHeadersHeight + 6 * (rtxt_Vz.Location.Y - rtxt_N.Location.Y) + 2

    End Sub
#End Region

#Region "Remplir_CriteresStabilite : Method to fill the grid of the results of the stability of the column"
    Private Sub Remplir_CriteresStabilite()

        'Initialization
        grid_Stability.Rows.Clear()
        ' Five rows, 0 to 4, which read GammaULS and indCombULS at offset 6, that is positions 6
        ' to 10.
        Dim lNiveauMax As Integer = 4
        Dim IsSatisfied As Boolean = (tabMembers(indMemberEnCours).CompositeSection.lCalculated AndAlso GammaULS(0) <= 1 AndAlso GammaULS(1) <= 1 AndAlso GammaULS(2) <= 1)

        'Filling of grid_Stability grid
        For lNiveau As Integer = 0 To lNiveauMax

            grid_Stability.Rows.Add()    'Add of one line

            'Increase of the cell's height
            grid_Stability.Rows(lNiveau).Height = rtxt_bz.Location.Y - rtxt_by.Location.Y

            If tabMembers(indMemberEnCours).CompositeSection.lCalculated Then
                ' Rows 0 and 1 always show a result when the value is above -1. Rows 2 to 4 need
                ' the first three section ratios to be satisfied and lConverge to be True.
                If GammaULS(6 + lNiveau) > -1 AndAlso ((lNiveau <= 1) OrElse (IsSatisfied AndAlso lConverge)) Then
                    grid_Stability(0, lNiveau).Value = GetStringInUnit(GammaULS(6 + lNiveau))
                    If indCombULS(6 + lNiveau) + 1 < 10 Then
                        grid_Stability(1, lNiveau).Value = str_ULS & Format(indCombULS(6 + lNiveau) + 1, "00")
                    Else
                        grid_Stability(1, lNiveau).Value = str_ULS & Format(indCombULS(6 + lNiveau) + 1, "0")
                    End If
                    If (Math.Abs(GammaULS(6 + lNiveau) - 1) <= (0.000001) OrElse GammaULS(6 + lNiveau) < 1) Then
                        grid_Stability(2, lNiveau).Style.ForeColor = Color.Black
                        grid_Stability(2, lNiveau).Value = str_Yes
                    Else
                        grid_Stability(2, lNiveau).Style.ForeColor = Color.Red
                        grid_Stability(2, lNiveau).Value = str_No
                    End If
                Else
                    grid_Stability(0, lNiveau).Value = "-"
                    grid_Stability(1, lNiveau).Value = "-"
                    grid_Stability(2, lNiveau).Value = "-"
                End If
            End If
        Next lNiveau

        grid_Stability.ClearSelection()

        ' Sized the same way as the section grid, but for five rows.
        grid_Stability.Height = grid_Stability.ColumnHeadersHeight + 5 * (rtxt_bz.Location.Y - rtxt_by.Location.Y) + 2

    End Sub
#End Region

#Region "CheckIfNoCombination : Function to check if there is combination of loads or if the generation of loads it's requested"
    ''' <summary>
    ''' Returns True when combinations already exist, because Answer starts at Yes. When all three
    ''' lists are empty it asks the user and returns True only if they accept, in which case
    ''' AutoGenerate fills the lists first.
    ''' </summary>
    Private Function CheckIfNoCombination() As Boolean

        'Declaration of variable
        Dim Answer As DialogResult = DialogResult.Yes
        'Checks of Empty Load Combinations
        If tabMembers(indMemberEnCours).CombinaisonsELU.Count = 0 AndAlso
          tabMembers(indMemberEnCours).CombinaisonsELS.Count = 0 AndAlso
          tabMembers(indMemberEnCours).CombinaisonsELF.Count = 0 Then
            frm_MsgBoxYesNo.lbl_Msgbox_Question.Text = msg_NoCombination
            frm_MsgBoxYesNo.Text = Me.Text
            frm_MsgBoxYesNo.Icon = Me.Icon
            Answer = frm_MsgBoxYesNo.ShowDialog()
            If Answer = DialogResult.Yes Then
                Call AutoGenerate(tabMembers(indMemberEnCours).CombinaisonsELU, tabMembers(indMemberEnCours).CombinaisonsELS, tabMembers(indMemberEnCours).CombinaisonsELF)
            End If
        End If
        ' False only when every list was empty and the user declined, which stops
        ' btn_Calculation_Click from doing anything.
        CheckIfNoCombination = (Answer = DialogResult.Yes)

    End Function
#End Region

#Region "Remplir_CriteresFeu : Method to display the result of the fire verification of the column"
    ''' <summary>
    ''' Writes the fire verdict only for partially and fully encased elements. For any other element
    ''' type rtxt_Fire keeps its current text.
    ''' </summary>
    Private Sub Remplir_CriteresFeu(FireIsSatisfied As Boolean, period As Integer)

        'Initialization

        Select Case tabMembers(indMemberEnCours).ElementType

            Case Enum_ElementTypes.PartiallyEncased, Enum_ElementTypes.FullyEncased

                ' The fire period is appended directly after str_TotalYes. A failed check shows
                ' str_TotalNo without a period.
                If FireIsSatisfied Then
                    rtxt_Fire.Text = str_TotalYes & period
                Else
                    rtxt_Fire.Text = str_TotalNo
                End If

        End Select

    End Sub
#End Region

#Region "btn_Calculation_Click"
    ''' <summary>
    ''' Runs the same sequence as Load, but first makes sure load combinations exist, then stores
    ''' the results and reports the outcome.
    ''' </summary>
    Private Sub btn_Calculation_Click(sender As System.Object, e As System.EventArgs) Handles btn_Calculation.Click

        If CheckIfNoCombination() Then
            'We take into account the weight of the element, if necessary
            Dim weight As Double = CType(tabMembers(indMemberEnCours).CompositeSection, cls_CompositeSection).density()
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                Dim LC As cls_LoadCase = CType(tabMembers(indMemberEnCours).LoadCases(0), cls_LoadCase)
                LC.AxialForce += weight * tabMembers(indMemberEnCours).Length
            End If
            'Initialization
            Dim lSatisfiedFire As Boolean = True
            Dim lPeriod As Integer = 0

            Call LoadsCombinationELs(tabMembers(indMemberEnCours))
            ' Reset before each run so that a previous out-of-scope result cannot skip the fire
            ' check.
            lLimiteLambda = True
            Call ULSChecking_CompositeSection(tabMembers(indMemberEnCours), Enum_NiveauDetailNDC.ModeSimple, GammaULS, indCombULS, xSection, ImperfectionULS, IsSatisfied, lLimiteLambda, , , , , , lConverge, lRotationExcessive)

            'Checking of the fire
            If lLimiteLambda Then
                If tabMembers(indMemberEnCours).Fire.lCalculation Then
                    Call FLS_options(tabMembers(indMemberEnCours), tabMembers(indMemberEnCours).CompositeSection.Section, tabMembers(indMemberEnCours).Fire, tabMembers(indMemberEnCours).Fire.Material, lSatisfiedFire, , lPeriod)
                    'The verification of the ULS is independant of the fire's verification : both must be satisfied.
                    IsSatisfied = (IsSatisfied AndAlso lSatisfiedFire)
                End If

                'Displays
                tabMembers(indMemberEnCours).IsModified()
                ' Must be set before the fill methods, because they draw values only when
                ' lCalculated is True.
                tabMembers(indMemberEnCours).CompositeSection.lCalculated = True
                Call Remplir_CriteresSection()
                Call Remplir_CriteresStabilite()
                If tabMembers(indMemberEnCours).Fire.lCalculation Then
                    Call Remplir_CriteresFeu(lSatisfiedFire, lPeriod)
                End If
                ' lConverge chooses between the finished message and the unstable message.
                ' lRotationExcessive adds the rotation reason to the unstable one.
                If lConverge Then
                    MsgBox(str_Finished, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Me.Text)
                Else
                    If lRotationExcessive Then
                        MsgBox(str_Unstable & " (" & str_Rotation & ")", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                    Else
                        MsgBox(str_Unstable, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                    End If
                End If
            Else
                ' Out of scope because slenderness exceeds 2. The grids are still refreshed, and
                ' the fire box is cleared so no old fire result remains.
                tabMembers(indMemberEnCours).IsModified()
                tabMembers(indMemberEnCours).CompositeSection.lCalculated = True
                Call Remplir_CriteresSection()
                Call Remplir_CriteresStabilite()
                If tabMembers(indMemberEnCours).Fire.lCalculation Then
                    rtxt_Fire.Text = String.Empty
                End If
                MsgBox(str_OutOfScope & " : λ > 2", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
            End If

            'Initial axial force of the column
            If tabMembers(indMemberEnCours).WeightIsTakenIntoAccount Then
                ' Removes the self-weight added at the start on both branches, so load case 0
                ' returns to its input value.
                Dim LC As cls_LoadCase = CType(tabMembers(indMemberEnCours).LoadCases(0), cls_LoadCase)
                LC.AxialForce -= weight * tabMembers(indMemberEnCours).Length
            End If
        End If
    End Sub
#End Region

End Class
