' Lets the user turn expert mode on by typing a phrase and off with a button, storing the flag in
' Frm_Options.Info_Local.lExpertMode. After each change it calls Frm_Options.MAJModeExpert.
' InitialiseFenetre resets the box and the button state. GestionLangue must run before any
' validation, or the rejection message is empty.
Imports System.Windows.Forms


Public Class Frm_Fille_Expert

    ''' <summary>
    ''' Rejection message passed to MsgBox; it stays Nothing until GestionLangue fills it.
    ''' </summary>
    Private strNotValide As String

    Public Sub InitialiseFenetre()
        ' Mise en place des contrôles en fonction de la globale
        txt_Expert.Clear()
        MAJ_Fenetre_Expert()
    End Sub
    ''' <summary>
    ''' Every key read here must exist in Bloc, since a missing key makes the Dictionary indexer
    ''' throw KeyNotFoundException.
    ''' </summary>
    Public Sub GestionLangue(ByVal Bloc As Dictionary(Of String, String))
        etq_ActiverExpert.Text = Bloc("EXPERTACTIVATE")
        btn_Desactiver.Text = Bloc("EXPERTDESACTIVATE")
        cmd_Valider.Text = Bloc("EXPERTVALIDATE")
        strNotValide = Bloc("EXPERTNOTVALID")
    End Sub

    Private Sub cmd_Valider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Valider.Click
        TraitementSaisie()
    End Sub
    ''' <summary>
    ''' The disable button can only be used while expert mode is on.
    ''' </summary>
    Private Sub MAJ_Fenetre_Expert()
        btn_Desactiver.Enabled = Frm_Options.Info_Local.lExpertMode
    End Sub
    Private Sub btn_Desactiver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Desactiver.Click
        'Efface les zones de saisie et passe en mode non expert
        txt_Expert.Clear()
        Frm_Options.Info_Local.lExpertMode = False
        Call Frm_Options.MAJModeExpert(False)
        MAJ_Fenetre_Expert()
    End Sub
    Private Sub txt_Expert_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Expert.KeyDown
        ' Pressing Enter in the box validates exactly as the button does.
        If e.KeyCode = Keys.Enter Then
            TraitementSaisie()
        End If

    End Sub
    Private Sub TraitementSaisie()
        'Analyse la saisie
        'deux parties séparées par un = (EXPERT = A3C)
        'Majuscules
        Dim TableEXPERT() As String = Nothing
        Dim strBuffer, str As String
        Dim iNb, iLongExpert, iLongA3C As Integer

        strBuffer = txt_Expert.Text
        Call DecomposeLine(strBuffer, "=", TableEXPERT, iNb)

        ' The parts are read at indices 1 and 2 once DecomposeLine reports at least two; text
        ' without "=" is rejected here.
        If iNb >= 2 Then
            ' Each side is trimmed and cut to its first characters, so longer words pass if they
            ' start right: "expert = a3c2" gives "EXPE" and "A3C", which is accepted. Math.Min
            ' keeps Substring in range for short parts, so "EX" is simply compared and rejected.
            iLongExpert = Math.Min(4, TableEXPERT(1).Trim.Length)
            iLongA3C = Math.Min(3, TableEXPERT(2).Trim.Length)
            str = TableEXPERT(1).Trim.ToUpper.Substring(0, iLongExpert)
            If str = "EXPE" Then
                str = TableEXPERT(2).Trim.ToUpper.Substring(0, iLongA3C)
                If str = "A3C" Then
                    Frm_Options.Info_Local.lExpertMode = True
                Else
                    Frm_Options.Info_Local.lExpertMode = False
                    Call MsgBox(strNotValide)
                End If
            Else
                Frm_Options.Info_Local.lExpertMode = False
                Call MsgBox(strNotValide)
            End If
        Else
            Frm_Options.Info_Local.lExpertMode = False
            Call MsgBox(strNotValide)
        End If

        ' Runs after every attempt, accepted or not, so the button and the options form follow the
        ' new flag.
        MAJ_Fenetre_Expert()
        Call Frm_Options.MAJModeExpert(False)
    End Sub

End Class
