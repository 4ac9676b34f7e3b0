Option Explicit On
Imports System.IO

''' <summary>
''' Lignes d'un fichier texte (langue, INI, mise à jour, barre .a3c), entier ou limitées à un bloc.
''' Un bloc commence à la ligne dont le premier caractère est "#" ("#FRMMAIN") et s'arrête à la
''' ligne "#" suivante ; ses entrées s'écrivent "CLE = texte".
''' </summary>
Public Class cls_LinesOfFile

    Public Lines As New List(Of String)  'Lignes du fichier, ou du bloc sans sa ligne d'en-tête

    ''' <summary>
    ''' Toutes les lignes du fichier. Un fichier absent ne donne aucune ligne.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        ReadFile(FileName, String.Empty)
    End Sub

    ''' <summary>
    ''' Les lignes du bloc BlocName ("#MESSAGEERREURS") seulement, sans la ligne "#" d'en-tête.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal BlocName As String)
        ReadFile(FileName, BlocName.Trim)
    End Sub

    Private Sub ReadFile(ByVal FileName As String, ByVal BlocName As String)
        Dim txt As String
        Dim lInBloc As Boolean = (BlocName = String.Empty)

        If Not File.Exists(FileName) Then Exit Sub

        Using MyReader As New StreamReader(FileName, System.Text.Encoding.Default, True)
            Do While MyReader.Peek() >= 0
                txt = MyReader.ReadLine()
                If BlocName = String.Empty Then
                    Lines.Add(txt)
                ElseIf txt.Length > 0 AndAlso txt(0) = "#" Then
                    'Début d'un bloc : le bloc cherché commence, ou celui qu'on lisait est fini
                    If lInBloc Then Exit Do
                    lInBloc = (txt.Trim.ToUpper = BlocName.ToUpper)
                ElseIf lInBloc Then
                    Lines.Add(txt)
                End If
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Vide le dictionnaire puis le remplit des lignes "CLE = texte" : clé = texte avant le premier
    ''' "=", valeur = texte après, tous deux sans espaces aux bouts. Une clé répétée garde sa
    ''' dernière valeur.
    ''' </summary>
    Public Sub CreationBloc(ByRef MyDictionary As Dictionary(Of String, String))
        Dim ind As Integer

        If MyDictionary Is Nothing Then MyDictionary = New Dictionary(Of String, String)
        MyDictionary.Clear()
        For Each txt As String In Lines
            ind = txt.IndexOf("=")
            If ind > 0 AndAlso txt.Substring(0, ind).Trim.Length > 0 Then
                MyDictionary(txt.Substring(0, ind).Trim) = txt.Substring(ind + 1).Trim
            End If
        Next
    End Sub

End Class
