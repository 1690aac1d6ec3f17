Option Strict Off
Option Explicit On
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form

	'- raised when a flag button has set Language, and by the "close all" button
	Public Event evNewLanguage()
	Public Event evCloseAll()

	'- "de" or "en"
	Public Property Language As String = "en"

	Private Sub cmdGerman_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGerman.Click
		Language = "de"
		RaiseEvent evNewLanguage()
	End Sub

	Private Sub cmdEnglish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnglish.Click
		Language = "en"
		RaiseEvent evNewLanguage()
	End Sub

	Private Sub cmdCloseAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCloseAll.Click
		RaiseEvent evCloseAll()
	End Sub
End Class
