' Asks the user for an expert-mode code and sets InformationMEMBER.lExpertMode from it when OK is
' clicked. On load, captions are taken from the language file's "#FRMCONFIGURATION" block, and the
' input box is cleared. OK splits the text on "=" with DecomposeLine and tests the elements at
' index 1 and 2. Cancel closes without touching the flag.
Imports System.IO

Public Class frm_ModeExpert

    ''' <summary>
    ''' Initialisation de la fenêtre
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm_ModeExpert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GestionLangue()
        Call IntialiseFenetre()
    End Sub

    ''' <summary>
    ''' Gère la langue du formulaire
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GestionLangue()
        Dim Dico As Dictionary(Of String, String)
        Dim CLOF As cls_LinesOfFile

        'LANGUE
        If File.Exists(FileMEMBER.Langue) Then

            Dico = New Dictionary(Of String, String)()
            CLOF = New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCONFIGURATION")
            Call CLOF.CreationBloc(Dico)
            ' A missing key throws and ends the captions at that point, so "OK" missing leaves
            ' both buttons with their designer text.
            Try
                Me.Text = Dico("EXPERTMODE")
                Me.btn_OK.Text = Dico("OK")
                Me.btn_Cancel.Text = Dico("CANCEL")
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Intialise la fenêtre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IntialiseFenetre()
        Me.txt_Expert.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Cliqué sur OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim lines() As String = Nothing
        Dim CheckStringExpert As String = Me.txt_Expert.Text
        Dim NbLinesLoaded As Integer

        Call DecomposeLine(CheckStringExpert, "=", lines, NbLinesLoaded)

        If NbLinesLoaded >= 2 Then

            ' Capping the length keeps Substring in range: a trimmed "ex" gives length 2, so "EX"
            ' is compared with "EXPE" and fails instead of throwing.
            Dim nbLetterForExper As Integer = Math.Min(4, lines(1).Trim.Length)
            Dim nbLetterForA3C As Integer = Math.Min(3, lines(2).Trim.Length)

            ' If this prefix test fails, lExpertMode keeps its earlier value; only a matching
            ' prefix lets the second test set it True or False.
            If lines(1).Trim.ToUpper.Substring(0, nbLetterForExper) = "EXPE" Then
                If lines(2).Trim.ToUpper.Substring(0, nbLetterForA3C) = "A3C" Then
                    InformationMEMBER.lExpertMode = True
                Else
                    InformationMEMBER.lExpertMode = False
                End If
            End If
        End If

        ' The form closes whether or not the code matched, with no message shown.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Annuler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
End Class
