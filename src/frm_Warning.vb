Imports System.IO
''' <summary>
''' Shows the warning text for the language of the selected tab. Each tab holds one Label that
''' GestionLangue rebuilds, and lBuild keeps the tab-change handler quiet while InintialiseWindow
''' builds the tabs.
''' </summary>
Public Class frm_Warning

    ''' <summary>
    ''' Each value is an index into Mots: the heading, then the four paragraphs in display order.
    ''' </summary>
    Private Enum enu_Mots
        Warning = 0
        First = 1
        Second = 2
        Third = 3
        Fourth = 4
    End Enum

    Dim InstallationDir As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' After GestionLangue runs it always holds five strings, indices 0 to 4, one for each enu_Mots
    ''' value.
    ''' </summary>
    Dim Mots() As String
    ''' <summary>
    ''' Display names of the tabs, in tab order; the index of a name here equals the index of its
    ''' tab page.
    ''' </summary>
    Dim lst_Langue As New List(Of String)

    ''' <summary>
    ''' Tab index of the "User" tab, or -1 when no such tab was added.
    ''' </summary>
    Dim indLangueUser As Integer
    ''' <summary>
    ''' True only while Frm_Warning_Load runs, so that tab selection during setup does not rebuild
    ''' the text twice.
    ''' </summary>
    Dim lBuild As Boolean

#Region "Gestion des langues"
    ''' <summary>
    ''' Loads the built-in text for the current edition, may replace it from a language file, then
    ''' puts it into a new Label on the selected tab.
    ''' </summary>
    Private Sub GestionLangue()
        Dim cpt As Integer = -1
        cpt += 1
        ReDim Mots(cpt)
        Mots(enu_Mots.Warning) = "Warning !"
        ' The edition from GarledorOuELNEVIK picks which of the two built-in English texts is the
        ' default; the file keys read below follow the same choice.
        If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.First) = "This software facilitates the preliminary engineering studies with respect to steel constructions. Based on calculation methods complying with the principles of the applied standards, this software enables to make a certain number of verifications in view of evaluating a solution for a pre-design. It does not enable to analyse all situations and to make in an exhaustive way all relevant calculations needed for a study of execution which requires in every case the advice of an external Engineering Office."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Second) = "Given the complexity of the calculation methods, this software is only intended for professional users active in the sector of steel constructions (who are fully aware of the possibilities, limits and its adequacy thereof for specific practical cases). The users shall use the software under his own responsibility and at his own risks."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Third) = "This software may be used free of charge. No right is granted to the user of the software, the property and intellectual rights of which continue to belong exclusively to PriroNor Commercial Sections S.A. (or, depending on the case, to the company of the PriroNor Group who is owner of these rights.) No warranty is granted to the user. PriroNor Commercial Sections S.A. and/or any other subsidiaries of the PriroNor Group cannot be held liable for any loss or damage directly and/or indirectly sustained as a result of the use of the software. The user undertakes to hold PriroNor Commercial Sections S.A. free and harmless from any claim and any direct, indirect and/or consequential damages, in particular those resulting from an incorrect or inappropriate use or a use made for an inadequate or inappropriate purpose of the software."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Fourth) = "BY PRESSING THE BUTTON REFERRED TO BELOW AS ''ACCEPT'', THE USER EXPRESSLY DECLARES THAT HE HAS CAREFULLY READ THE ABOVE TEXT AND THAT HE THEREBY ACCEPTS ALL LEGAL CONSEQUENCES AND OBLIGATIONS RESULTING FOR HIM THEREFORE."
        Else
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.First) = "The following software may be used for working out technical solutions during preparatory engineering studies."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Second) = "Because of the complexity of the calculations involved, the software is only for users who are able to make themselve an accurate idea of its possibilities, its limitations and adequacy to the various practical applications. The user will use it under his own responsibilities at his own risk."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Third) = "This software is available free of charge. No rights are conferred on the user of the present software. The property and all intellectual rights of the latter continue belonging exclusively to ELNEVIK. The use of this software involves no guarantee for the profit of the user who is committed to keep ELNEVIK released and unharmed from any direct or indirect recourse and damage resulting from an incorrect or improper use or from a use for inadequate or inappropriate ends."
            cpt += 1
            ReDim Preserve Mots(cpt)
            Mots(enu_Mots.Fourth) = "BY PRESSING THE 'ACCEPT' BUTTON, THE USER EXPRESSLY DECLARES THAT HE HAS ATTENTIVELY READ THE ABOVEMENTIONED TEXT AND THAT HE ACCEPTS ALL THE JURIDICAL EFFECTS AND OBLIGATIONS RESULTING FOR HIM."
        End If
        ' Overrides are read only when there are languages, so the "English"
        ' tab reads a file ending in "_EN.LNG" from the installation folder.
        If lst_Langue.Count > 0 Then
            Dim fileMot As String = String.Empty
            ' A tab name starting with "Us", such as "User", maps to the "_US.LNG" file in the
            ' per-user config folder instead of the installation folder.
            If lst_Langue(tab_Warning.SelectedIndex).Substring(0, 2).ToUpper = "US" Then
                fileMot = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & DirectoryMEMBER.DirectoryName & "\Config " & GetVersion() _
                 & "\" & FileMEMBER.CommonName & "_US.LNG"
            Else
                fileMot = InstallationDir & "\" & FileMEMBER.CommonName & "_" & lst_Langue(tab_Warning.SelectedIndex).Substring(0, 2).ToUpper & ".LNG"
            End If

            Dim dctMot_linq As New Dictionary(Of String, String)
            'création d'une instance de la classe cls_LinesOfFile
            Dim myFile As New cls_LinesOfFile(fileMot, "#WARNING")

            myFile.CreationBloc(dctMot_linq)

            ' The keys are read in order. A missing key throws, the catch ends the reads, and
            ' every later string keeps its built-in English value, while earlier ones keep the
            ' file's text.
            Try
                btn_Agree.Text = dctMot_linq.Item("AGREE")
                btn_Exit.Text = dctMot_linq.Item("EXIT")
                Mots(enu_Mots.Warning) = dctMot_linq.Item("WARNING")
                If GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.PriroNor Then
                    Mots(enu_Mots.First) = dctMot_linq.Item("FIRSTAM")
                    Mots(enu_Mots.Second) = dctMot_linq.Item("SECONDAM")
                    Mots(enu_Mots.Third) = dctMot_linq.Item("THIRDAM")
                    Mots(enu_Mots.Fourth) = dctMot_linq.Item("FOURTHAM")
                Else
                    Mots(enu_Mots.First) = dctMot_linq.Item("FIRSTCTICM")
                    Mots(enu_Mots.Second) = dctMot_linq.Item("SECONDCTICM")
                    Mots(enu_Mots.Third) = dctMot_linq.Item("THIRDCTICM")
                    Mots(enu_Mots.Fourth) = dctMot_linq.Item("FOURTHCTICM")
                End If
            Catch ex As Exception
            Finally
                dctMot_linq.Clear()
            End Try

        End If
        Dim txt As New Label
        ' The heading is upper-cased and each part is set apart by a blank line.
        txt.Text = Mots(enu_Mots.Warning).ToUpper & vbCrLf & vbCrLf & Mots(enu_Mots.First) & vbCrLf & vbCrLf & Mots(enu_Mots.Second) & vbCrLf & vbCrLf & _
                   Mots(enu_Mots.Third) & vbCrLf & vbCrLf & Mots(enu_Mots.Fourth)
        txt.Left = 4
        txt.Top = 4

        ' A margin of 4 on each side; on the 512 by 432 page from the designer the label is 504 by
        ' 424.
        txt.Width = tab_Warning.SelectedTab.Width - 8
        txt.Height = tab_Warning.SelectedTab.Height - 8
        ' Removes the label from an earlier visit to this tab, so labels do not pile up when the
        ' user switches back and forth.
        For i As Integer = tab_Warning.SelectedTab.Controls.Count - 1 To 0 Step -1
            tab_Warning.SelectedTab.Controls(i).Dispose()
        Next
        tab_Warning.SelectedTab.Controls.Clear()
        tab_Warning.SelectedTab.Controls.Add(txt)

    End Sub


#End Region

    Private Sub InintialiseWindow()
        Me.Text = "A3C"
        Dim lVersion As String = Application.ProductVersion
        Dim VersionArray() As String = lVersion.Split(".")

        VersionMEMBER.Principal = VersionArray(0)
        VersionMEMBER.Secondaire = VersionArray(1)
        VersionMEMBER.Revision = VersionArray(2)
        VersionMEMBER.Beta = VersionArray(3)

        Dim fileIni As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & DirectoryMEMBER.DirectoryName & "\Config " & GetVersion() _
       & "\" & FileMEMBER.CommonName & ".INI"
        ' English is used when there is no INI file or it has no LANGUE key.
        Dim sLangue As String = "EN"
        If File.Exists(fileIni) Then

            Dim dctIni As New Dictionary(Of String, String)
            'création d'une instance de la classe cls_LinesOfFile
            Dim myFileIni As New cls_LinesOfFile(fileIni)

            myFileIni.CreationBloc(dctIni)

            Try
                sLangue = dctIni.Item("LANGUE")
            Catch ex As Exception
            Finally
                dctIni.Clear()
            End Try
        End If


        Dim dirInfoInst As New DirectoryInfo(InstallationDir)
        Dim arFileInfoInst As FileInfo() = dirInfoInst.GetFiles("*.LNG")

        Dim CptLngg As Integer = -1
        If arFileInfoInst.GetUpperBound(0) > -1 Then
            For Each DVFI As FileInfo In arFileInfoInst
                ' Language files whose name contains "NDC" are never offered as tabs.
                If DVFI.Name.IndexOf("NDC") < 0 Then
                    CptLngg += 1
                    ' Takes the two letters after the last underscore, so a name ending in
                    ' "_FR.LNG" adds "Français". Other codes add no tab.
                    Select Case DVFI.Name.Substring(DVFI.Name.LastIndexOf("_") + 1, 2).ToUpper
                        Case "EN"
                            lst_Langue.Add("English")
                        Case "ES"
                            lst_Langue.Add("Español")
                        Case "FR"
                            lst_Langue.Add("Français")
                        Case "DE"
                            lst_Langue.Add("Deutsch")
                    End Select
                End If
            Next
        End If


        indLangueUser = -1
        ' Only in expert mode, and only if a "_US.LNG" file exists in the per-user config folder,
        ' is a "User" tab added after the installed languages.
        If InformationMEMBER.lExpertMode Then
            Dim fileMot As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & DirectoryMEMBER.DirectoryName & "\Config " & GetVersion() _
             & "\" & FileMEMBER.CommonName & "_US.LNG"
            If File.Exists(fileMot) Then
                CptLngg += 1
                lst_Langue.Add("User")
                indLangueUser = lst_Langue.Count - 1
            End If
        End If

        tab_Warning.TabPages.Clear()
        ' With no language files a single "English" tab shows the built-in text, and
        ' indLangueWarning is 0.
        If lst_Langue.Count = 0 Then
            tab_Warning.TabPages.Add("English")
            indLangueWarning = 0
        Else
            For i As Integer = 0 To lst_Langue.Count - 1
                tab_Warning.TabPages.Add(lst_Langue.Item(i))
                tab_Warning.TabPages(i).BackColor = SystemColors.Window
            Next
            Dim lLanguePresent As Boolean = False
            For i As Integer = 0 To lst_Langue.Count - 1
                ' Display names start with their code ("En", "Es", "Fr", "De", "Us"), so comparing
                ' the first two letters matches the INI setting. If nothing matches, the first tab
                ' is used.
                If lst_Langue.Item(i).Substring(0, 2).ToUpper = sLangue.Substring(0, 2).Trim.ToUpper Then
                    lLanguePresent = True
                    indLangueWarning = i
                    Exit For
                End If
            Next

            If lLanguePresent = False Then indLangueWarning = 0

        End If
        ' lBuild is still True here, so the handler returns early and GestionLangue must be called
        ' directly on the next line.
        tab_Warning.SelectedIndex = indLangueWarning

        GestionLangue()
        ' Tab headers share the control width equally, for example (520 - 4) / 4 = 129 pixels each
        ' for four languages.
        tab_Warning.ItemSize = New Size(CInt((tab_Warning.Width - 4) / tab_Warning.TabCount), tab_Warning.ItemSize.Height)

    End Sub

    Private Sub Frm_Warning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the tabs are cleared and refilled, since each change of selection raises
        ' SelectedIndexChanged.
        lBuild = True
        InintialiseWindow()
        lBuild = False
    End Sub

    Private Sub tab_Warning_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Warning.SelectedIndexChanged
        If lBuild Then Exit Sub
        ' Stores the newly chosen tab index in indLangueWarning before the text for that tab is
        ' rebuilt.
        indLangueWarning = tab_Warning.SelectedIndex
        GestionLangue()
    End Sub
End Class
