' Shows a small always-on-top square that draws an arrow from its centre toward the mouse cursor,
' and can also show the cursor's screen coordinates or, while Shift is held, the offset from where
' Shift was pressed. Load reads placement and options from the command line, and a timer moves
' either this form or frmConfig, then repaints, so OnPaint samples the cursor and Shift state on
' every tick. OnPaint writes the measurement fields that the Ctrl+C copy reads later. The focus
' flag set by the focus events decides which of the two windows leads when they move together. A
' double-click starts another process with the current geometry passed as arguments.
Option Strict Off
Option Explicit On
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	'- declare window-class member variables -

	Dim m_pnt0 As Point 'current mouse position
	'- size of view
	Dim m_x As Integer
	''' <summary>
	''' m_x and m_y hold the screen position where Shift was first seen held down; this is the
	''' measurement origin.
	''' </summary>
	Dim m_y As Integer
	''' <summary>
	''' Signed cursor offset from (m_x, m_y), recomputed on every paint while Shift is held; it is
	''' negative left of or above the origin.
	''' </summary>
	Dim m_w As Integer
	Dim m_h As Integer
	''' <summary>
	''' Set when the first measurement starts and not reset here; CopyLastMeasureToClipboard
	''' requires it.
	''' </summary>
	Dim m_bMeasured As Boolean
	''' <summary>
	''' Offset between frmConfig's corner and this form, used in both directions by Timer1_Tick and
	''' ShowConfig.
	''' </summary>
	Dim m_ptIconInDialog As Point
	Dim m_bFocus As Boolean '- Dialogbox has focus
	'- declare constant value which will be used as margin
	Private Const _MARGIN_X As Integer = 0
	''' <summary>
	''' The first text line is drawn at these margins and the second at half the form height.
	''' </summary>
	Private Const _MARGIN_Y As Integer = 3
	'- declare name of font
	Private Const cnstFontName As String = "Arial"
	Private Shared WM_QUERYENDSESSION As Integer = &H11

	'------------------------------------------------------------------------------
	' @@Description: Load message handler
	'------------------------------------------------------
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim intW As Integer
		Dim intH As Integer
		Dim intX As Integer
		Dim intY As Integer

		Me.TopMost = True

		' frmConfig key presses go to the same handler, so the shortcuts also work while the
		' settings window has focus.
		AddHandler frmConfig.KeyDown, AddressOf frmMain_KeyDown
		AddHandler frmConfig.evNewLanguage, AddressOf LanguageHandler
		AddHandler frmConfig.evCloseAll, AddressOf CloseAllHandler

		Try

			' Tokens are split on single spaces and matched by prefix; unknown tokens are ignored
			' and a later duplicate wins, and Val reads only a leading number, so "x=abc" gives 0.
			Dim arrArgs() As String = Command().Split(" "c)
			' The default centres the form on the primary screen; for example, a 1920-wide screen
			' and a 32-wide form give 960 - 16 = 944.
			intX = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2
			intY = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2
			intW = 32
			intH = 32
			For Each arrItem As String In arrArgs
				' The length check keeps Substring(0, 2) and Substring(0, 3) in range, so "txt"
				' needs no check of its own.
				If (arrItem.Length > 2) Then
					If (arrItem.Substring(0, 2) = "x=") Then
						intX = Val(arrItem.Substring(2))
					End If
					If (arrItem.Substring(0, 2) = "y=") Then
						intY = Val(arrItem.Substring(2))
					End If
					If (arrItem.Substring(0, 2) = "w=") Then
						intW = Val(arrItem.Substring(2))
					End If
					If (arrItem.Substring(0, 2) = "h=") Then
						intH = Val(arrItem.Substring(2))
					End If
					If (arrItem.Substring(0, 3) = "txt") Then
						frmConfig.chbDisplayText.Checked = True
					End If
				End If
				' Requiring more than five characters means "lang=" with nothing after it leaves
				' the language unchanged.
				If (arrItem.Length > 5) Then
					If (arrItem.Substring(0, 5) = "lang=") Then
						frmConfig.Language = arrItem.Substring(5)
					End If
				End If
			Next
			Me.SetBounds(intX, intY, intW, intH)

		Catch eX As Exception
			MsgBox("Invalid command line parameter values")
		End Try

		' Runs after the arguments are parsed so a lang= value applies to the first display.
		LanguageHandler()
	End Sub

	'------------------------------------------------------------------------------
	' @@Description: FormClosed event handler.
	'------------------------------------------------------
	Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		End
	End Sub

	Private Sub frmMain_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.GotFocus
		m_bFocus = True
	End Sub

	Private Sub frmMain_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.LostFocus
		m_bFocus = False
	End Sub

	Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

		Select Case KeyCode
			Case System.Windows.Forms.Keys.F1
				ShowHelp()

			Case System.Windows.Forms.Keys.F4
				' KeyData carries modifier bits together with the key code, so this test is
				' non-zero only when Alt is held.
				If eventArgs.KeyData And System.Windows.Forms.Keys.Alt Then
					End
				End If
			Case System.Windows.Forms.Keys.Escape
				End

			' A plain C without Ctrl matches this case and does nothing; Select Case does not fall
			' through to the 21 To 255 range.
			Case System.Windows.Forms.Keys.C
				If eventArgs.KeyData And System.Windows.Forms.Keys.Control Then
					CopyLastMeasureToClipboard()
				End If

			' F1, Escape and C are caught earlier, so only the remaining codes in this range open
			' the settings; a digit key is then re-sent, for example '5' (KeyValue 53) sends "5",
			' so it lands in tbMousePos.
			Case 21 To 255 'Zeichen
				ShowConfig()
				Try
					frmConfig.tbMousePos.Focus()
					If eventArgs.KeyCode >= 48 And eventArgs.KeyCode <= 58 Then System.Windows.Forms.SendKeys.Send(eventArgs.KeyValue - 48)
				Catch
				End Try

		End Select
	End Sub

	Private Sub frmMain_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
		Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button
		Select Case Button
			Case System.Windows.Forms.MouseButtons.Left 'Move form
				m_pnt0.X = eventArgs.X
				m_pnt0.Y = eventArgs.Y
			Case System.Windows.Forms.MouseButtons.Right
				If frmConfig.Visible Then
					frmConfig.Hide()
				Else
					ShowConfig()
				End If
		End Select
	End Sub

	Private Sub frmMain_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
			' The form moves with the cursor, so each move adds only new motion; grabbed at X = 10
			' with the cursor now at 15, Left grows by 5.
			Me.Left = Me.Left + (eventArgs.X - m_pnt0.X)
			Me.Top = Me.Top + (eventArgs.Y - m_pnt0.Y)
		End If

	End Sub

	Private Sub frmMain_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
		StartAnotherInstance()
	End Sub
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim intW As Integer = Me.Width
		Dim intH As Integer = Me.Height
		Dim graphicsObj As Graphics = e.Graphics
		graphicsObj.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
		' Compute center of pane, and radius.
		Dim ptCenter As Point
		Dim ptHead As Point
		Dim ptCenterOnScreen As Point
		Dim dblDistance As Double

		' Static keeps its value across paints, so the origin is recorded once per Shift press, on
		' the first paint that sees Shift held.
		Static sbShiftDown As Boolean = False

		If (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) <> 0 Then
			If Not sbShiftDown Then
				m_x = System.Windows.Forms.Cursor.Position.X
				m_y = System.Windows.Forms.Cursor.Position.Y
				sbShiftDown = True
				m_bMeasured = True
			End If
		Else
			sbShiftDown = False
		End If
		If sbShiftDown Then
			Me.BackColor = System.Drawing.Color.White
			Me.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF80FF)
		Else
			If frmConfig.chbDisplayText.Checked Then
				Me.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
				Me.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF80FF)
			Else
				Me.BackColor = System.Drawing.Color.Yellow
				Me.ForeColor = System.Drawing.Color.Magenta
			End If
		End If
		Call graphicsObj.Clear(Me.BackColor)
		graphicsObj.DrawRectangle(System.Drawing.Pens.Black, 0, 0, intW - 1, intH - 1)

		' Integer conversion rounds the halves; a 32x32 form has its centre at (16, 16).
		ptCenter = New Point(intW / 2, intH / 2)

		ptCenterOnScreen = PointToScreen(ptCenter)
		dblDistance = Math.Sqrt(Math.Pow(System.Windows.Forms.Cursor.Position.X - ptCenterOnScreen.X, 2) + Math.Pow(System.Windows.Forms.Cursor.Position.Y - ptCenterOnScreen.Y, 2))

		' With the cursor exactly on the centre there is no direction, so no arrow is drawn and
		' the division below is skipped.
		If dblDistance > 0 Then
			' The head lies 0.9 of the half-size from the centre along the unit vector toward the
			' cursor, and the tail mirrors it through the centre; for 32x32 with the cursor to the
			' right, the head is (30, 16) and the tail (2, 16).
			ptHead = New Point(ptCenter.X + (ptCenter.X * 0.9) * (System.Windows.Forms.Cursor.Position.X - ptCenterOnScreen.X) / dblDistance, ptCenter.Y + (ptCenter.Y * 0.9) * (System.Windows.Forms.Cursor.Position.Y - ptCenterOnScreen.Y) / dblDistance)
			Using pen As New System.Drawing.Pen(Me.ForeColor, CInt(intW / 8))
				DrawArrow(graphicsObj, pen, New Point(2 * ptCenter.X - ptHead.X, 2 * ptCenter.Y - ptHead.Y), ptHead, CInt(intW / 4))
			End Using
		End If
		' The font scales with the width; 32 / 3.5 rounds to 9.
		Dim fnt As System.Drawing.Font = New System.Drawing.Font(cnstFontName, CInt(intW / 3.5), FontStyle.Bold)
		If sbShiftDown Then
			m_w = System.Windows.Forms.Cursor.Position.X - m_x
			m_h = System.Windows.Forms.Cursor.Position.Y - m_y
			' PadLeft(4) right-aligns numbers of up to four characters.
			graphicsObj.DrawString(CStr(m_w).PadLeft(4, " "), fnt, System.Drawing.Brushes.Black, _MARGIN_X, _MARGIN_Y)
			graphicsObj.DrawString(CStr(m_h).PadLeft(4, " "), fnt, System.Drawing.Brushes.Black, _MARGIN_X, intH / 2)

		ElseIf frmConfig.chbDisplayText.Checked Then
			graphicsObj.DrawString(CStr(System.Windows.Forms.Cursor.Position.X).PadLeft(4, " "), fnt, System.Drawing.Brushes.Black, _MARGIN_X, _MARGIN_Y)

			graphicsObj.DrawString(CStr(System.Windows.Forms.Cursor.Position.Y).PadLeft(4, " "), fnt, System.Drawing.Brushes.Black, _MARGIN_X, intH / 2)
		End If
		fnt.Dispose()
	End Sub

	'------------------------------------------------------------------------------
	' @@Description: Draws a line from tail to head and an arrow head of the given size at head
	'------------------------------------------------------
	Private Sub DrawArrow(ByVal graphicsObj As Graphics, ByVal pen As Pen, ByVal ptTail As Point, ByVal ptHead As Point, ByVal intSize As Integer)
		' The two barbs point back from the head at 30 degrees either side of the shaft and are
		' intSize long; the head and the barbs form a filled triangle.
		Dim dblAngle As Double = Math.Atan2(ptHead.Y - ptTail.Y, ptHead.X - ptTail.X)
		Dim arrHead() As Point = {ptHead, _
			New Point(ptHead.X - intSize * Math.Cos(dblAngle - Math.PI / 6), ptHead.Y - intSize * Math.Sin(dblAngle - Math.PI / 6)), _
			New Point(ptHead.X - intSize * Math.Cos(dblAngle + Math.PI / 6), ptHead.Y - intSize * Math.Sin(dblAngle + Math.PI / 6))}
		graphicsObj.DrawLine(pen, ptTail, ptHead)
		Using brush As New SolidBrush(pen.Color)
			graphicsObj.FillPolygon(brush, arrHead)
		End Using
	End Sub

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		If frmConfig.chbFollowMouse.Checked Then
			' While Shift is held the form stays put, so the cursor can move away from the origin
			' during a measurement.
			If Not My.Computer.Keyboard.ShiftKeyDown Then
				Me.Left = System.Windows.Forms.Control.MousePosition.X + 1
				Me.Top = System.Windows.Forms.Control.MousePosition.Y + 1
			End If
		Else
			' The focused form drags frmConfig along; otherwise this form follows frmConfig.
			If m_bFocus Then
				frmConfig.Left = Me.Left - m_ptIconInDialog.X
				frmConfig.Top = Me.Top - m_ptIconInDialog.Y
			Else
				Me.Left = frmConfig.Left + m_ptIconInDialog.X
				Me.Top = frmConfig.Top + m_ptIconInDialog.Y
			End If
		End If
		' Repainting on every tick makes the arrow and the text follow the cursor.
		Me.Invalidate()
	End Sub
	Private Sub LanguageHandler()
		' "de" selects German text, and any other value, including empty, selects English.
		Select Case frmConfig.Language
			Case "de"
				frmConfig.Text = "MouseFinder Einstellungen"
				frmConfig.chbDisplayText.Text = "Text anzeigen"
				frmConfig.chbFollowMouse.Text = "Der Maus folgen"
				frmConfig.lblMousePos.Text = "Mausposition (x,y):"
				frmConfig.cmdCloseAll.Text = "Alle beenden"
				ToolTip1.SetToolTip(Me, "F1: Hilfe")

			Case Else
				frmConfig.Text = "MouseFinder Settings"
				frmConfig.chbDisplayText.Text = "Display text"
				frmConfig.chbFollowMouse.Text = "Follow mouse"
				frmConfig.lblMousePos.Text = "Mouse position (x,y):"
				frmConfig.cmdCloseAll.Text = "Close all"
				ToolTip1.SetToolTip(Me, "F1: help")
		End Select
	End Sub

	Private Sub CloseAllHandler()
		Dim Prozesse As Process() = Process.GetProcessesByName("MouseFinder")
		Dim OwnID As Integer = Process.GetCurrentProcess.Id

		For Each p As Process In Prozesse
			If p.Id <> OwnID Then
				' CloseMainWindow returns False when the process has no main window or the close
				' message cannot be posted; Kill is used then.
				If p.CloseMainWindow() Then
				Else
					p.Kill()
				End If
			End If
		Next
		End
	End Sub
	Private Sub ShowHelp()
		Select Case frmConfig.Language
			Case "de"
				MsgBox("Linke Maustaste" & vbTab & "  MouseFinder Anzeige verschieben" & vbCrLf & "Rechte Maustaste" & vbTab & "  MouseFinder Einstellungen" & vbCrLf & "Doppelklick" & vbTab & "  Eine weitere Instanz starten" & vbCrLf & _
				   "{Shift}" & vbTab & vbTab & "  Relative Mauskoordinaten anzeigen," & vbCrLf & _
				   vbTab & vbTab & "  um Objekte auf dem Bildschirm zu vermessen" & vbCrLf & _
				   "{Strg}C" & vbTab & vbTab & "  Copy to clipboard: Letztes Messergebnis" & vbCrLf & _
				   vbTab & vbTab & "  in die Windows-Zwischenablage kopieren" & vbCrLf & _
				   "{Alt}{F4}" & vbTab & vbTab & "  MouseFinder beenden", MsgBoxStyle.OkOnly, "MouseFinder " & Application.ProductVersion & " - Hilfe")

			Case Else
				MsgBox("Left mousebutton" & vbTab & "  Move MouseFinder Icon" & vbCrLf & "Right mousebutton" & vbTab & "  MouseFinder Settings" & vbCrLf & "Double click" & vbTab & "  Start another instance" & vbCrLf & _
				  "{Shift}" & vbTab & vbTab & "  Display relative mouse coordinates," & vbCrLf & _
				  vbTab & vbTab & "  in order to measure objects on the screen" & vbCrLf & _
				  "{Ctrl}C" & vbTab & vbTab & "  Copy last measure to windows clipboard" & vbCrLf & _
				  "{Alt}{F4}" & vbTab & vbTab & "  Terminate MouseFinder", MsgBoxStyle.OkOnly, "MouseFinder " & Application.ProductVersion & " - Help")
		End Select

	End Sub

	Private Sub ShowConfig()
		frmConfig.Show()
		' Placed after Show, using the same offset that Timer1_Tick uses, so the two windows keep
		' their relative position.
		frmConfig.Left = Me.Left - m_ptIconInDialog.X
		frmConfig.Top = Me.Top - m_ptIconInDialog.Y
	End Sub

	Private Sub CopyLastMeasureToClipboard()

		If m_bMeasured Then
			My.Computer.Clipboard.Clear()
			' Uses the same x=, y=, w=, h= keys as the command line; the 4000 Hz, 100 ms beep
			' confirms the copy.
			My.Computer.Clipboard.SetText("x=" & m_x & ", y=" & m_y & ", w=" & m_w & ", h=" & m_h)
			Console.Beep(4000, 100)
		Else
			Dim l_strMsg As String
			If frmConfig.Language = "de" Then
				l_strMsg = "Bitte vermessen Sie zuerst das gewünschte Objekt, indem Sie es bei gedrückter Shift-Taste mit der Maus überfahren!"
			Else
				l_strMsg = "Please measure first the object of interest by mousemove with pressed shift key!"
			End If
			MsgBox(l_strMsg)
		End If
	End Sub

	Private Sub StartAnotherInstance()
		Dim l_strRunParams As String
		Dim l_strlanguage As String
		Dim l_strVisible As String

		' The new instance opens 16 pixels right of and 16 above this one, with the same size.
		l_strRunParams = " x=" & Me.Left + 16 & " y=" & Me.Top - 16 & " w=" & Me.Width & " h=" & Me.Height
		l_strVisible = ""
		If frmConfig.chbDisplayText.Checked Then
			l_strVisible = " txt"
		End If
		' An empty Language produces " lang=", which Load ignores because it is not longer than
		' five characters.
		l_strlanguage = " lang=" & frmConfig.Language
		Call Shell(Application.ExecutablePath & l_strRunParams & l_strVisible & l_strlanguage, AppWinStyle.MinimizedFocus)
	End Sub
End Class
