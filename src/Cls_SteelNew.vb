''' <summary>
''' Holds one steel grade's yield data: grade, quality, product standard, reduction-curve key, a
''' thickness limit (EpMax) and a list of thickness ranges (Plages) with their yield values. The
''' default constructor picks a grade from GarledorOuELNEVIK and fills the other fields from
''' NewSteelBase. InitialiseSteel_HollowSections fills them from HSSteelBase instead, and
''' TransfertFromBase reads them from a binary file. LimiteFy then maps a thickness to a yield value
''' scaled by 1000, unless ImposeFy has set a user value that overrides the table.
''' </summary>
Public Class Cls_SteelNew
    ''' <summary>
    ''' Default grade when GarledorOuELNEVIK is PriroNor; the next constant is used otherwise.
    ''' </summary>
    Private Const DEFAULTNUANCE_AM As String = "S355"
    Private Const DEFAULTNUANCE_ELNEVIK As String = "S275"
    ''' <summary>
    ''' Starting value of FyImpose; LimiteFy reads it only after lUser becomes True.
    ''' </summary>
    Public Const FYDEFAULT As Double = 0.0

    Public Nuance As String
    Public Qualite As String
    Public Reduction As String
    Public NormeProduit As String
    ''' <summary>
    ''' When True, LimiteFy returns FyImpose for every thickness and ignores Plages and EpMax.
    ''' </summary>
    Public lUser As Boolean
    Public FyImpose As Double
    ''' <summary>
    ''' Thicknesses above this get the last range's value in LimiteFy.
    ''' </summary>
    Public EpMax As Double
    ''' <summary>
    ''' LimiteFy scans these ranges in list order for the first Ep at or above the thickness, so it
    ''' relies on Ep ascending.
    ''' </summary>
    Public Plages As List(Of strucPlage)
    Public iBase As Int16
    Public iStandard As Int16
    Public iExpert As Int16
    Public Rho As Double = RHOACIER

    ''' <summary>
    ''' Keeps Nuance as set and uses the first quality whose trimmed key starts with J, in either
    ''' case, then only that quality's first product standard and first reduction curve; each Exit
    ''' For stops at the first entry. If no quality starts with J, the other fields keep their
    ''' earlier values.
    ''' </summary>
    Public Sub InitialiseSteel_Profiles()
        Dim Qualiteprod As KeyValuePair(Of String, strucQualite)
        Dim NormeProd As KeyValuePair(Of String, strucNorme)
        Dim enuRed As KeyValuePair(Of String, strucReduction)
        Dim i2 As Int32

        With NewSteelBase.Grades(Nuance)
            For Each Qualiteprod In .Qualites
                If Qualiteprod.Key.Trim.Substring(0, 1).ToUpper = "J" Then
                    Qualite = Qualiteprod.Key
                    'Récupération de la liste des normes produits
                    With Qualiteprod.Value
                        For Each NormeProd In .Normes
                            NormeProduit = NormeProd.Key
                            With NormeProd.Value
                                For Each enuRed In .ReductionCurv
                                    EpMax = enuRed.Value.EpMax
                                    iExpert = enuRed.Value.iExpert ' récupération de l'index dans la base (3$,2$)
                                    iBase = enuRed.Value.iBase 'récupération de l'index dans la base (3$,2$)
                                    iStandard = enuRed.Value.StIndex
                                    ' A new list is built so that adding or removing ranges here
                                    ' leaves the base's own list untouched.
                                    Plages = New List(Of strucPlage)
                                    For i2 = 0 To enuRed.Value.Plages.Count - 1
                                        Plages.Add(enuRed.Value.Plages(i2))
                                    Next
                                    Reduction = enuRed.Key
                                    Exit For
                                Next
                            End With
                            Exit For
                        Next
                    End With
                    Exit For
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same selection as InitialiseSteel_Profiles, but read from HSSteelBase, and iExpert is not
    ''' updated.
    ''' </summary>
    Public Sub InitialiseSteel_HollowSections()
        Dim Qualiteprod As KeyValuePair(Of String, strucQualite)
        Dim NormeProd As KeyValuePair(Of String, strucNorme)
        Dim enuRed As KeyValuePair(Of String, strucReduction)
        Dim i2 As Int32

        With HSSteelBase.Grades(Nuance)
            For Each Qualiteprod In .Qualites
                If Qualiteprod.Key.Trim.Substring(0, 1).ToUpper = "J" Then
                    Qualite = Qualiteprod.Key
                    'Récupération de la liste des normes produits
                    With Qualiteprod.Value
                        For Each NormeProd In .Normes
                            NormeProduit = NormeProd.Key
                            With NormeProd.Value
                                For Each enuRed In .ReductionCurv
                                    EpMax = enuRed.Value.EpMax
                                    iBase = enuRed.Value.iBase 'récupération de l'index dans la base 
                                    iStandard = enuRed.Value.StIndex
                                    Plages = New List(Of strucPlage)
                                    For i2 = 0 To enuRed.Value.Plages.Count - 1
                                        Plages.Add(enuRed.Value.Plages(i2))
                                    Next
                                    Reduction = enuRed.Key
                                    Exit For
                                Next
                            End With
                            Exit For
                        Next
                    End With
                    Exit For
                End If
            Next
        End With

    End Sub

    Public Sub New()
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then Nuance = DEFAULTNUANCE_AM Else Nuance = DEFAULTNUANCE_ELNEVIK
        lUser = False
        FyImpose = FYDEFAULT
        InitialiseSteel_Profiles()
    End Sub

    ''' <summary>
    ''' Copies every field except Rho, which keeps its initial RHOACIER. Plages becomes a new list,
    ''' so changing the copy's list does not change MySteel's list.
    ''' </summary>
    Public Sub New(ByVal MySteel As Cls_SteelNew)

        Nuance = MySteel.Nuance
        Qualite = MySteel.Qualite
        Reduction = MySteel.Reduction
        lUser = MySteel.lUser
        EpMax = MySteel.EpMax
        Plages = New List(Of strucPlage)
        For i As Integer = 0 To MySteel.Plages.Count - 1
            Plages.Add(MySteel.Plages(i))
        Next
        FyImpose = MySteel.FyImpose
        iStandard = MySteel.iStandard
        iExpert = MySteel.iExpert
        iBase = MySteel.iBase
        NormeProduit = MySteel.NormeProduit

    End Sub
    ''' <summary>
    ''' Finds the record matching Nuance, Qualite and Norm, then loads the indices, EpMax and Plages
    ''' through GetSteelInBase and resolves NormeProduit. lOK becomes True only when a record
    ''' matches. A missing file, no match or any read exception leaves it False. The parameters hide
    ''' the fields of the same names, so the fields Nuance, Qualite and Reduction are not changed
    ''' here.
    ''' </summary>
    Public Sub TransfertFromBase(ByVal FileName As String, ByVal Nuance As String, ByVal Qualite As String, ByVal Norm As String, ByRef lOK As Boolean)
        Dim PosNuance As Integer
        Dim PosNorme As Integer
        Dim PosEnreg As Integer
        Dim indNuance As Integer
        Dim LgNuance As Integer

        Dim iND As Short
        Dim ValEp As Single

        Dim strNuance As String
        Dim strQualite As String
        Dim strNorme As String
        ' File number used by every read below; Finally closes it on every path.
        Const VHSS As Integer = 11

        Dim NbNuances As Short
        Dim iStandardLu As Short
        Dim iStandardB As Short

        Dim iNorme As Short
        Dim indReduc As Integer
        Dim a2 As Int16
        Dim LgReduc As Short
        Dim PosReduction As Integer

        Dim i2 As Integer


        lOK = False
        If FileIO.FileSystem.FileExists(FileName) Then

            Try
                'Use of New steel base (FileOpen & FileGet)
                FileOpen(VHSS, FileName, OpenMode.Binary, OpenAccess.Read)
                ' The file header gives the byte offsets of the grade table and the standards
                ' table, followed by the widths of the grade, quality and standard name fields.
                FileGet(VHSS, PosNuance, 10)
                FileGet(VHSS, PosNorme, 14)

                FileGet(VHSS, iND, 30)
                FileGet(VHSS, a2, 32)
                FileGet(VHSS, iNorme, 34)

                ' The grade table starts with a 2-byte record count, followed by a 4-byte record
                ' length.
                FileGet(VHSS, NbNuances, PosNuance)
                FileGet(VHSS, LgNuance, PosNuance + 2)

                indNuance = 0
                Dim Trouve As Boolean = False
                While indNuance < NbNuances And Trouve = False
                    indNuance = indNuance + 1
                    ' Records follow the 6-byte table header. For example, with PosNuance 100 and
                    ' LgNuance 40, record 3 starts at 100 + 6 + 2*40 = 186.
                    PosEnreg = PosNuance + 2 + 4 + (indNuance - 1) * LgNuance
                    strNuance = FileGetString(VHSS, PosEnreg, iND).Trim
                    strQualite = FileGetString(VHSS, PosEnreg + iND, a2).Trim
                    strNorme = FileGetString(VHSS, PosEnreg + iND + a2, iNorme).Trim
                    Trouve = (strNuance = Nuance) And (strQualite = Qualite) And (strNorme = Norm)
                End While
                If Trouve Then
                    ' The reduction data come right after the three name fields of the matched
                    ' record.
                    PosReduction = PosEnreg + iND + a2 + iNorme
                    'les plages de resistances sont indexées la second, qui donne l'index dans la base DAT
                    Call GetSteelInBase(VHSS, PosReduction, iExpert, iBase, iStandard, ValEp, Plages)
                    EpMax = ValEp
                    indReduc = 0
                    Trouve = False
                    ' The standards table is a 2-byte count, then that many 2-byte standard
                    ' indices, then text entries that each carry a 2-byte length prefix.
                    FileGet(VHSS, iStandardB, PosNorme)
                    While indReduc < iStandardB And Trouve = False
                        indReduc = indReduc + 1
                        FileGet(VHSS, iStandardLu, PosNorme + 2 + (indReduc - 1) * 2)
                        ' When found, indReduc is the 1-based position of iStandard, which is also
                        ' the position of its text entry.
                        Trouve = iStandardLu = iStandard
                    End While
                    If Trouve Then
                        'recherche de la réduction qui correspond
                        PosReduction = PosNorme + 2 * (iStandardB + 1)
                        For i2 = 1 To indReduc - 1
                            FileGet(VHSS, LgReduc, PosReduction)
                            PosReduction = PosReduction + (LgReduc + 2)
                        Next
                        FileGet(VHSS, LgReduc, PosReduction)
                        NormeProduit = FileGetString(VHSS, PosReduction + 2, LgReduc)

                    Else
                        ' A standard index that is not listed still counts as success, with an
                        ' empty product standard.
                        NormeProduit = ""
                    End If
                    lOK = True
                End If
            Catch ex As Exception

            Finally
                FileClose(VHSS)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' From now on LimiteFy returns valFy times 1000 for any thickness.
    ''' </summary>
    Public Sub ImposeFy(ByVal valFy As Double)
        lUser = True
        FyImpose = valFy
    End Sub

    ''' <summary>
    ''' Joins grade, quality and reduction key with " - "; NormeProduit is not included.
    ''' </summary>
    Public Function Appelation() As String
        Return Nuance & " - " & Qualite & " - " & Reduction
    End Function
    ''' <summary>
    ''' Returns the selected range value times 1000. An empty Plages list gives -1000.
    ''' </summary>
    Public Function LimiteFy(ByVal Epaisseur As Double) As Double
        Dim vy As Double

        If lUser Then
            vy = FyImpose
        Else
            If Plages.Count < 1 Then
                vy = -1.0
            ElseIf Epaisseur <= Plages(0).Ep Then
                vy = Plages(0).Fy
            ElseIf Epaisseur > EpMax Then
                vy = Plages(Plages.Count - 1).Fy
            ElseIf Plages.Count = 1 Then
                vy = Plages(0).Fy
            Else
                ' Example: with Ep 16, 40, 63 and Fy 355, 345, 335, a thickness of 30 stops at
                ' index 1 and returns 355000, and 50 stops at index 2 and returns 345000. Index 0
                ' never matches here, because the earlier branch already handled thicknesses up to
                ' Plages(0).Ep.
                Dim indiceEp As Integer = 0
                Dim Trouve As Boolean = Plages(indiceEp).Ep >= Epaisseur
                While indiceEp < Plages.Count - 1 And Trouve = False
                    indiceEp = indiceEp + 1
                    Trouve = Plages(indiceEp).Ep >= Epaisseur
                End While
                If Trouve Then
                    vy = Plages(indiceEp - 1).Fy
                Else
                    ' Larger thicknesses have already returned above, so here Epaisseur never
                    ' exceeds EpMax and the last range is used.
                    Trouve = Epaisseur <= EpMax
                    If Trouve Then vy = Plages(Plages.Count - 1).Fy Else MsgBox("Error in loading Thickness : Cls_SteelNew.LimiteFy", MsgBoxStyle.Critical)
                End If
            End If
        End If

        Return vy * 1000.0
    End Function

End Class
