Imports A3C
Imports System.IO
Imports System.Security.AccessControl


'************************************************************
'* Module : Mod_AccesFiles     entite jaune 
'* Usage : fonctions d'acces aux fichiers
'************************************************************
Module Mod_AccesFiles

    Public Sub WriteToTextFile(ByVal Filename As String, ByVal Lines As List(Of String))
        Dim StreamToWrite As StreamWriter = Nothing
        Dim Key As Integer
        Try
            ' False overwrites the file instead of appending.
            StreamToWrite = My.Computer.FileSystem.OpenTextFileWriter(Filename, False)
            For Key = 0 To Lines.Count - 1
                StreamToWrite.WriteLine(Lines(Key)) 'ecriture de la ligne
            Next
            StreamToWrite.Close()
        Catch ex As Exception 'probleme
            ' The error text comes from the "WRITE" key of the "#MESSAGEERREURS" block for the
            ' current language; the exception is not passed back to the caller.
            Dim Messages As New Dictionary(Of String, String)
            Dim Voc As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            Voc.CreationBloc(Messages) 'Lit & remplit le dictionaire
            MsgBox(Messages("WRITE"), MsgBoxStyle.Critical, frm_MAIN.Text)
        Finally
            ' After a failed write the buffer still holds data, so closing may throw again; it
            ' still releases the file, and the error has already been reported above.
            If StreamToWrite IsNot Nothing Then
                Try : StreamToWrite.Close() : Catch : End Try
            End If
        End Try
    End Sub

    Public Sub AddFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        Dim fSecurity As FileSecurity = File.GetAccessControl(fileName) ' récupérer les droits actuels sur le fichier
        Dim accessRule As FileSystemAccessRule = New FileSystemAccessRule(account, rights, controlType) ' nouvelle règle d'accès


        ' ajout de la nouvelle règle
        fSecurity.AddAccessRule(accessRule)
        ' The rule only takes effect on disk once the whole security descriptor is written back.
        File.SetAccessControl(fileName, fSecurity)
    End Sub

    Public Sub RemoveFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        ' idem qu'au-dessus
        Dim fSecurity As FileSecurity = File.GetAccessControl(fileName)
        Dim accessRule As FileSystemAccessRule = New FileSystemAccessRule(account, rights, controlType)

        ' suppression des droits
        fSecurity.RemoveAccessRule(accessRule)
        File.SetAccessControl(fileName, fSecurity)
    End Sub

    '*************************************************************************************
    '*    Module: " Mod_AccesFiles.DecomposeLine(ByVal Line As String,ByRef Separateurs )"*
    '*    Usage :   Remplit un tableau avec les mots de la ligne passée                  *
    '*************************************************************************************
    Public Sub DecomposeLine(ByVal Line As String, ByRef Separateurs() As Char, ByRef Words() As String, ByRef nbWords As Integer)

        Dim Key As Integer
        Dim StartWord As Integer = 0
        Dim LengthWord As Integer = 0
        Dim Separateur As Boolean
        Dim Indexsep As Integer
        Dim Car As String

        ' Words is not cleared here; AddWord resets it on the first word. For an empty line, or
        ' one made only of separators, nbWords stays 0 and Words is left as the caller passed it.
        nbWords = 0
        For Key = 0 To Line.Length - 1
            Car = Line.Substring(Key, 1)
            'cherche s'il existe un délimiteur
            Separateur = (Car = Separateurs(0)) 'teste le premier sep
            Indexsep = -1
            While (Indexsep < Separateurs.GetUpperBound(0)) And (Not Separateur)
                Indexsep = Indexsep + 1 'selon le nb de séparateurs dans l'args
                Separateur = (Car = Separateurs(Indexsep)) 'teste un sep
            End While

            If Separateur Then ' s'il existe un délimiteur
                If LengthWord > 0 Then ' arrive sur un délimiteur alors qu'on comptait un mot (refermeture du mot)
                    AddWord(Line.Substring(StartWord, LengthWord), Words, nbWords) ' ajoute donc au tableau le mot compté
                    LengthWord = 0 ' RAZ compteurs
                End If
                ' Leading and repeated separators give no empty words. For example "a,,bc" split
                ' on "," gives Words(1)="a", Words(2)="bc", nbWords=2.
                StartWord = Key + 1 ' TOUJOURS MAJ tant qu'on est sur un délimiteur
            Else
                LengthWord += 1 ' si pas un délimiteur : compte le nombre de caracteres du mot
            End If
        Next
        ' The last word has no separator after it, so it is added here after the loop.
        If LengthWord > 0 Then AddWord(Line.Substring(StartWord, LengthWord), Words, nbWords)
        ' on ajoute un mot qui se termine par un caractère (soit a la fin de la chaine)


    End Sub

    '******************************************************************************************************************
    '*    Module: " Mod_AccesFiles.AddWord(ByVal NewWord As String, ByRef Words() As String, ByRef nbWords As Integer)"   *
    '*    Usage :  Permet d'ajouter un mot au tableau dynamique                                             *
    '******************************************************************************************************************
    Public Sub AddWord(ByVal NewWord As String, ByRef Words() As String, ByRef nbWords As Integer)

        If nbWords = 0 Then ' si aucun mot n'est là
            nbWords = 1 ' on passe a un seul mot
            ' Words is 1-based: index 0 is never filled, and the ReDim discards anything left from
            ' an earlier call, so Words(1) to Words(nbWords) are the current words.
            ReDim Words(1) ' on met le tableau a 1
            Words(1) = NewWord ' on ajoute ce premier mot
        Else ' s'il y a au moins déjà un mot
            nbWords += 1 ' on inc le tableau
            ' Growing one slot per word keeps the upper bound equal to nbWords, so Words(nbWords)
            ' is always the newest word.
            ReDim Preserve Words(nbWords) 'et on le redim pour contenir cette valeur
            Words(nbWords) = NewWord ' et ajoute le mot
        End If

    End Sub


End Module
