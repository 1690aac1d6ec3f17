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

	'- Enter in tbMousePos moves the mouse pointer to the position typed there as "x,y"
	Private Sub tbMousePos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tbMousePos.KeyDown
		If eventArgs.KeyCode <> System.Windows.Forms.Keys.Return Then Exit Sub
		Dim arrPos() As String = tbMousePos.Text.Split(","c)
		Dim intX As Integer
		Dim intY As Integer
		If arrPos.Length = 2 AndAlso Integer.TryParse(arrPos(0), intX) AndAlso Integer.TryParse(arrPos(1), intY) Then
			System.Windows.Forms.Cursor.Position = New Point(intX, intY)
		ElseIf Language = "de" Then
			MsgBox("Bitte geben Sie die Mausposition als zwei ganze Zahlen x,y ein, z.B. 300,200!")
		Else
			MsgBox("Please enter the mouse position as two whole numbers x,y, e.g. 300,200!")
		End If
	End Sub
End Class
