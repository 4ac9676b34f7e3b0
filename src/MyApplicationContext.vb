''' <summary>
''' Shows the main form, then the startup form modally unless lOuvrirFichier is set.
''' </summary>
Public Class MyApplicationContext
	Inherits System.Windows.Forms.ApplicationContext

	Sub New()
		frm_MAIN.Show()


		' ####################################
		' *******  STARTUP WINDOW
		' (ou ouverture d'un projet en argument)
		If Not lOuvrirFichier Then
			Frm_FirstWindow.Tag = "0"
			' Blocks the constructor until the dialog closes.
			Frm_FirstWindow.ShowDialog()
			Frm_FirstWindow.Dispose()
		End If
	End Sub

End Class
