Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Windows.Forms

''' <summary>
''' Les fenêtres de la construction et leurs textes : chaque fenêtre se crée avec ses
''' ressources, et chaque bloc / clé de langue que le code lit est dans les fichiers .LNG livrés.
''' </summary>
Public Class FormsTests

    <Fact>
    Public Sub EveryFormOfTheBuild_IsCreatedWithItsResources()
        TestEnvironment.Prepare()
        Dim Failed As New List(Of String)
        ' Aucune fenêtre écartée : toutes les classes Form de l'assemblage A3C ont un constructeur sans argument.
        For Each t As Type In GetType(cls_Member).Assembly.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso Not x.IsAbstract)
            Dim Shown As List(Of String) = ModalWatcher.Run(Sub()
                                                                Try
                                                                    CType(Activator.CreateInstance(t), Form).Dispose()
                                                                Catch ex As Exception
                                                                    Failed.Add(t.Name & " : " & ex.GetBaseException().Message)
                                                                End Try
                                                            End Sub)
            If Shown.Count > 0 Then Failed.Add(t.Name & " shows " & String.Join(", ", Shown))
        Next
        Assert.Empty(Failed)
    End Sub

    ''' <summary>
    ''' Les paires (bloc, clé) viennent du code compilé : un New cls_LinesOfFile(fichier de langue, "#BLOC")
    ''' suivi de lectures dico("CLE") / dico.Item("CLE"). Un bloc "#NDC..." se lit dans le fichier NDC.
    ''' Une clé absente lève KeyNotFoundException dans la routine de langue de la fenêtre (message d'erreur
    ''' et textes restés ceux du designer).
    ''' </summary>
    <Fact>
    Public Sub EachLanguageKeyTheCodeReads_IsInTheShippedLNGFiles()
        TestEnvironment.Prepare()
        Dim Pairs As HashSet(Of String) = KeysReadByTheCode()
        Dim Missing As New List(Of String)
        Dim Blocks As New Dictionary(Of String, Dictionary(Of String, String))
        For Each Pair As String In Pairs
            Dim Key As String = Pair.Split(" "c)(1)
            For Each Bloc As String In Pair.Split(" "c)(0).Split("|"c).Where(Function(b) Not Blocks.ContainsKey(b))
                Dim LNG As String = Path.Combine(InstallDir, If(Bloc.StartsWith("#NDC"), "Member_NDC_EN.LNG", "Member_EN.LNG"))
                Blocks(Bloc) = New Dictionary(Of String, String)
                Dim lof As New cls_LinesOfFile(LNG, Bloc)
                lof.CreationBloc(Blocks(Bloc))
            Next
            If Not Pair.Split(" "c)(0).Split("|"c).Any(Function(b) Blocks(b).ContainsKey(Key) AndAlso Blocks(b)(Key) <> String.Empty) Then Missing.Add(Pair)
        Next
        Assert.True(Pairs.Count > 500, "only " & Pairs.Count & " keys found in the code")
        Assert.Empty(Missing)
    End Sub

    ''' <summary>
    ''' Parcourt l'IL de chaque méthode de A3C.exe : bloc d'un cls_LinesOfFile construit sur un fichier de
    ''' langue, dictionnaire rempli par CreationBloc (variable locale, champ, ou argument d'une routine qui
    ''' le reçoit), puis lectures dico("CLE"). Un champ rempli ailleurs donne "BLOC1|BLOC2 CLE".
    ''' </summary>
    Private Shared Function KeysReadByTheCode() As HashSet(Of String)
        Dim Codes As Dictionary(Of Integer, OpCode) = GetType(OpCodes).GetFields(BindingFlags.Public Or BindingFlags.Static).Select(Function(f) CType(f.GetValue(Nothing), OpCode)).ToDictionary(Function(o) CInt(o.Value) And &HFFFF)
        Dim Pairs As New HashSet(Of String)
        ' Dictionnaire champ : blocs qu'on y charge n'importe où, pour les lectures hors de la méthode qui le remplit
        Dim FieldBlocks As New Dictionary(Of String, HashSet(Of String)), FieldReads As New List(Of String())
        Dim AllMembers As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.DeclaredOnly
        For Each t As Type In GetType(cls_Member).Assembly.GetTypes()
            For Each m As MethodBase In t.GetMethods(AllMembers).Cast(Of MethodBase).Concat(t.GetConstructors(AllMembers))
                Dim il As Byte() = If(m.GetMethodBody() Is Nothing, Nothing, m.GetMethodBody().GetILAsByteArray())
                If il Is Nothing Then Continue For
                Dim i As Integer = 0, Prev As String = "", Source As String = "", SourceOfString As String = "", Str As String = "", Bloc As String = ""
                Dim LofBlocks As New Dictionary(Of String, String), DicBlocks As New Dictionary(Of String, String), Loaded As New List(Of String)
                While i < il.Length
                    Dim v As Integer = il(i) : i += 1
                    If v = &HFE Then v = &HFE00 Or il(i) : i += 1
                    Dim op As OpCode = Codes(v)
                    Dim n As Integer = 4
                    Select Case op.OperandType
                        Case OperandType.InlineNone : n = 0
                        Case OperandType.ShortInlineBrTarget, OperandType.ShortInlineI, OperandType.ShortInlineVar : n = 1
                        Case OperandType.InlineVar : n = 2
                        Case OperandType.InlineI8, OperandType.InlineR : n = 8
                        Case OperandType.InlineSwitch : n = 4 + 4 * BitConverter.ToInt32(il, i)
                    End Select
                    Dim Operand As Integer = If(n = 1, il(i), If(n = 2, BitConverter.ToInt16(il, i), If(n = 4, BitConverter.ToInt32(il, i), 0)))
                    Dim Member As MemberInfo = Nothing
                    Try
                        If op.OperandType = OperandType.InlineMethod OrElse op.OperandType = OperandType.InlineField Then Member = m.Module.ResolveMember(Operand, If(t.IsGenericType, t.GetGenericArguments(), Nothing), If(m.IsGenericMethod, m.GetGenericArguments(), Nothing))
                    Catch ex As Exception
                    End Try
                    ' Variable locale (ldloc / stloc / ldloca) ou champ (ldfld / stfld ...) désignés par l'instruction
                    Dim Var As String = If(op.Name Like "[ls][dt]loc*", "L" & If(Char.IsDigit(op.Name.Last), op.Name.Last, CStr(Operand)), If(TypeOf Member Is FieldInfo, "F" & Member.DeclaringType.Name & "." & Member.Name, Nothing))
                    ' Argument (dictionnaire passé par l'appelant), sauf Me
                    If op.Name Like "ldarg*" AndAlso Not (op.Name = "ldarg.0" AndAlso Not m.IsStatic) Then Var = "A" & m.MetadataToken
                    If op = OpCodes.Ldstr Then
                        Str = m.Module.ResolveString(Operand) : SourceOfString = Source
                    ElseIf op = OpCodes.Newobj AndAlso Member IsNot Nothing AndAlso Member.DeclaringType Is GetType(cls_LinesOfFile) Then
                        ' Bloc nommé d'un fichier de langue (pas le fichier membre, passé en argument ou par FileName)
                        Bloc = If(Prev = "ldstr" AndAlso Str.StartsWith("#") AndAlso Not SourceOfString.StartsWith("ldarg") AndAlso Not SourceOfString Like "*_FileName", Str, "")
                    ElseIf Var IsNot Nothing AndAlso (op.Name.StartsWith("st")) AndAlso Prev = "newobj" Then
                        LofBlocks(Var) = Bloc
                    ElseIf Var IsNot Nothing AndAlso op.Name.StartsWith("stloc") AndAlso Prev.StartsWith("ldloc") AndAlso DicBlocks.ContainsKey(Loaded.Last) Then
                        DicBlocks(Var) = DicBlocks(Loaded.Last)
                    ElseIf Member IsNot Nothing AndAlso Member.Name = "CreationBloc" AndAlso Loaded.Count >= 2 Then
                        Dim Dic As String = Loaded(Loaded.Count - 1)
                        DicBlocks(Dic) = If(LofBlocks.ContainsKey(Loaded(Loaded.Count - 2)), LofBlocks(Loaded(Loaded.Count - 2)), "")
                        If Dic.StartsWith("F") AndAlso DicBlocks(Dic) <> "" Then
                            If Not FieldBlocks.ContainsKey(Dic) Then FieldBlocks(Dic) = New HashSet(Of String)
                            FieldBlocks(Dic).Add(DicBlocks(Dic))
                        End If
                    ElseIf Member IsNot Nothing AndAlso Member.Name = "get_Item" AndAlso Member.DeclaringType Is GetType(Dictionary(Of String, String)) AndAlso Prev = "ldstr" AndAlso Loaded.Count > 0 Then
                        Dim Dic As String = Loaded(Loaded.Count - 1)
                        If DicBlocks.ContainsKey(Dic) Then
                            If DicBlocks(Dic) <> "" Then Pairs.Add(DicBlocks(Dic) & " " & Str)
                        ElseIf Not Dic.StartsWith("L") Then
                            FieldReads.Add({Dic, Str})
                        End If
                    ElseIf TypeOf Member Is MethodBase AndAlso Member.Module Is m.Module AndAlso Loaded.Count > 0 AndAlso Prev Like "ld*" AndAlso DicBlocks.ContainsKey(Loaded.Last) Then
                        ' Dictionnaire de langue passé à une routine du programme (pages de Frm_Options)
                        If Not FieldBlocks.ContainsKey("A" & Member.MetadataToken) Then FieldBlocks("A" & Member.MetadataToken) = New HashSet(Of String)
                        If DicBlocks(Loaded.Last) <> "" Then FieldBlocks("A" & Member.MetadataToken).Add(DicBlocks(Loaded.Last))
                    End If
                    If Var IsNot Nothing AndAlso op.Name.StartsWith("ld") Then Loaded.Add(Var)
                    If op <> OpCodes.Ldstr Then Source = If(Member IsNot Nothing, Member.Name, op.Name)
                    Prev = op.Name
                    i += n
                End While
            Next
        Next
        For Each Read As String() In FieldReads.Where(Function(r) FieldBlocks.ContainsKey(r(0)))
            Pairs.Add(String.Join("|", FieldBlocks(Read(0)).OrderBy(Function(b) b)) & " " & Read(1))
        Next
        Return Pairs
    End Function

    ''' <summary>
    ''' Courbe de réduction de la fenêtre CHS mixte (frm_Composite_CHS) sans ligne d'acier choisie :
    ''' rien n'est tracé et l'unité des dimensions de l'utilisateur (ici cm) est rendue telle quelle.
    ''' </summary>
    <Fact>
    Public Sub CHSCompositeDialog_CurveWithoutSteelRow_KeepsTheDimensionUnit()
        TestEnvironment.NewSteelMember()
        Dim Saved As cls_Member = tabMembers(indMemberEnCours)
        tabMembers(indMemberEnCours) = CompositeCalculationTests.Column(Enum_ElementTypes.CHS_I, 1000.0)
        Dim Unit As Short = indDimensionUnit
        indDimensionUnit = 1
        Try
            Using f As New frm_Composite_CHS, g As Drawing.Graphics = Drawing.Graphics.FromImage(New Drawing.Bitmap(300, 200))
                f.Show()
                f.grid_Steel.ClearSelection()
                f.DrawReductionCurves(g, 200, 300)
                Assert.Equal(1S, indDimensionUnit)
            End Using
        Finally
            indDimensionUnit = Unit
            tabMembers(indMemberEnCours) = Saved
        End Try
    End Sub

    ''' <summary>
    ''' Outils > Matériaux de protection : un matériau changé deux fois de type puis renommé, et le
    ''' matériau qui prend la ligne d'un matériau supprimé puis renommé, gardent leur nom dans le
    ''' catalogue de la fenêtre, sans doublon (le clic sur une ligne appelle SelectionChanged, que
    ''' Mono ne lève pas pour une sélection par le code ; sous Mono, la première édition d'une cellule
    ''' Type sélectionne un instant la ligne 0).
    ''' </summary>
    <Fact>
    Public Sub ProtectionMaterialsWindow_RenameAfterATypeChangeOrARemoval_ReachesTheCatalogue()
        TestEnvironment.Prepare()
        Using f As New frm_ProtectionMaterials
            f.Show()
            Dim g As DataGridView = f.grid_Materials
            Dim Catalogue As Dictionary(Of Enum_FireProtection, List(Of cls_GenericMaterial)) = Field(Of Dictionary(Of Enum_FireProtection, List(Of cls_GenericMaterial)))(f, "MyCatalogue")
            Dim Names As Func(Of List(Of String)) = Function() Catalogue.Values.SelectMany(Function(l) l.Select(Function(m) m.Name)).ToList()
            Dim Rename As Action(Of Integer, String) = Sub(Row, Name)
                                                           Raise(f, "grid_Materials_CellBeginEdit", g, New DataGridViewCellCancelEventArgs(f.col_Materials_Name.Index, Row))
                                                           g.Item(f.col_Materials_Name.Index, Row).Value = Name
                                                           Raise(f, "grid_Materials_CellEndEdit", g, New DataGridViewCellEventArgs(f.col_Materials_Name.Index, Row))
                                                       End Sub
            Dim Click As Action(Of Integer) = Sub(Row)
                                                  g.ClearSelection()
                                                  g.Item(0, Row).Selected = True
                                                  Raise(f, "grid_Materials_SelectionChanged", g, EventArgs.Empty)
                                              End Sub
            Dim nb As Integer = Names().Count
            Dim First As String = CStr(g.Item(f.col_Materials_Name.Index, 0).Value)

            f.btn_Materials_Add.PerformClick()
            Dim r As Integer = g.RowCount - 1
            Click(0)
            g.Item(f.col_Materials_Type.Index, r).Value = f.col_Materials_Type.Items(1)
            g.Item(f.col_Materials_Type.Index, r).Value = f.col_Materials_Type.Items(2)
            Rename(r, "Board A")
            Assert.Equal(nb + 1, Names().Count)
            Assert.Contains("Board A", Catalogue(Enum_FireProtection.Paint).Select(Function(m) m.Name))
            Assert.Contains(First, Names())

            f.btn_Materials_Add.PerformClick()
            Click(r)
            f.btn_Materials_Remove.PerformClick()
            Rename(r, "Board B")
            Assert.Equal(nb + 1, Names().Count)
            Assert.Contains("Board B", Names())
        End Using
    End Sub

    ''' <summary>
    ''' Section mixte partiellement enrobée à 4 lits d'armatures : les deux lits du milieu sont
    ''' symétriques par rapport à (h - 2 Tf) / 2 ; le 2e lit placé à un demi-entraxe minimal sous
    ''' h / 2, qui mettrait son symétrique à moins de l'entraxe minimal, est refusé.
    ''' </summary>
    <Fact>
    Public Sub CompositeSectionDialog_PartiallyEncasedMiddleLayers_KeepTheMinimumSpacing()
        TestEnvironment.NewSteelMember()
        Dim Saved As cls_Member = tabMembers(indMemberEnCours)
        tabMembers(indMemberEnCours) = CompositeCalculationTests.Column(Enum_ElementTypes.PartiallyEncased, 1000.0)
        Try
            Using f As New frm_Composite_Section
                ModalWatcher.Run(Sub() f.Show())
                f.nud_nbLayers.Value = 4
                Dim cs As cls_CompositeSection = Field(Of cls_CompositeSection)(f, "MyCompositeSection")
                Dim Spacing As Double = cs.DistanceMin2Bars + LongDiameters(cs.ind_dLongBars)
                Dim g As DataGridView = f.grid_LayersPosition
                Raise(f, "grid_LayersPosition_CellBeginEdit", g, New DataGridViewCellCancelEventArgs(f.col_Position.Index, 1))
                g.Item(f.col_Position.Index, 1).Value = Format(Math.Floor((cs.h - Spacing) / 2 * kLengthUnits(2) * 10) / 10, "0.0")
                Raise(f, "grid_LayersPosition_CellEndEdit", g, New DataGridViewCellEventArgs(f.col_Position.Index, 1))
                Assert.NotEqual(String.Empty, g.Item(f.col_Position.Index, 1).ErrorText)
            End Using
        Finally
            tabMembers(indMemberEnCours) = Saved
        End Try
    End Sub

    ''' <summary>
    ''' Outils > Coefficients nationaux (valeurs par défaut) sans aucune barre ouverte : l'annexe
    ''' nationale choisie laisse la formule d'interaction libre, sans lire de barre.
    ''' </summary>
    <Fact>
    Public Sub DefaultFactorsWindow_NationalAnnexWithNoMember_LeavesTheInteractionFree()
        TestEnvironment.Prepare()
        Dim Saved As New List(Of cls_Member)(tabMembers), SavedIndex As Integer = indMemberEnCours
        tabMembers.Clear() : indMemberEnCours = -1
        Try
            indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut
            Using f As New frm_Eurocodes
                f.Show()
                f.cmb_RecommendedValues.SelectedIndex = Enum_RecommendesValues.NationalAnnexe
                Assert.True(f.cmb_BucklingMN.Enabled)
            End Using
        Finally
            tabMembers.AddRange(Saved) : indMemberEnCours = SavedIndex
        End Try
    End Sub

    ''' <summary>
    ''' Valeurs par défaut appliquées à toutes les barres (OK puis Oui) : la barre maintenue d'une seule
    ''' semelle à mi-portée (déversement libre) passe à LTBeamN, sans facteur de correction.
    ''' </summary>
    <Fact>
    Public Sub DefaultFactorsWindow_ApplyToAll_FreeLTBMemberTakesLTBeamN()
        TestEnvironment.NewSteelMember()
        Dim m As cls_Member = tabMembers(indMemberEnCours)
        m.BendingAxis = Enum_BendingAxis.yy
        m.LateralRestraints.IsContinue = False
        m.LateralRestraints.AddRestraints()
        m.LateralRestraints.xSections(1).RestrainedFlanges = enu_RestrainedFlanges.Superior
        Dim SavedFactors As strucEurocodesFactors = EurocodesFactors, SavedDefaults As strucEurocodesFactors = EurocodesFactorsDefaut
        EurocodesFactors.LTBAnslysis = Enum_LTBAnalysis.EN1993
        EurocodesFactors.CorrectionFactor = True
        Try
            indComandWindow = Enu_Fenetre.CoefficientsPartielsParDefaut
            Using f As New frm_Eurocodes
                f.Show()
                ModalWatcher.Run(Sub() f.btn_OK.PerformClick(), DialogResult.Yes)
            End Using
            Assert.Equal(Enum_LTBAnalysis.LTBeamN, m.ECFactors.LTBAnslysis)
            Assert.False(m.ECFactors.CorrectionFactor)
        Finally
            EurocodesFactors = SavedFactors : EurocodesFactorsDefaut = SavedDefaults
        End Try
    End Sub

    Private Shared Function Field(Of T)(ByVal f As Form, ByVal Name As String) As T
        Return CType(f.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), T)
    End Function

    Private Shared Sub Raise(ByVal f As Form, ByVal Handler As String, ByVal Sender As Object, ByVal e As EventArgs)
        f.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Sender, e})
    End Sub

End Class

''' <summary>
''' Ferme toute fenêtre modale (MsgBox, ShowDialog) ouverte pendant Action et rend leurs titres, pour
''' qu'un message attendu ou fautif n'arrête pas les tests sous Xvfb ; Answer, s'il est donné, est la
''' réponse de la fenêtre.
''' </summary>
Friend Module ModalWatcher

    Public Function Run(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.None) As List(Of String)
        Dim Shown As New List(Of String)
        Using Watch As New Timer With {.Interval = 200}
            AddHandler Watch.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                           Shown.Add(f.Text)
                                           If Answer = DialogResult.None Then f.Close() Else f.DialogResult = Answer
                                       Next
                                   End Sub
            Watch.Start()
            Action()
        End Using
        Return Shown
    End Function

End Module
