<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
#Region "Windows Form-Designer generierter Code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()
	End Sub
	'Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer
	Public WithEvents chbDisplayText As System.Windows.Forms.CheckBox
	Public WithEvents chbFollowMouse As System.Windows.Forms.CheckBox
	Public WithEvents lblMousePos As System.Windows.Forms.Label
	Public WithEvents tbMousePos As System.Windows.Forms.TextBox
	Public WithEvents cmdGerman As System.Windows.Forms.Button
	Public WithEvents cmdEnglish As System.Windows.Forms.Button
	Public WithEvents cmdCloseAll As System.Windows.Forms.Button
	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.chbDisplayText = New System.Windows.Forms.CheckBox()
		Me.chbFollowMouse = New System.Windows.Forms.CheckBox()
		Me.lblMousePos = New System.Windows.Forms.Label()
		Me.tbMousePos = New System.Windows.Forms.TextBox()
		Me.cmdGerman = New System.Windows.Forms.Button()
		Me.cmdEnglish = New System.Windows.Forms.Button()
		Me.cmdCloseAll = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'chbDisplayText
		'
		Me.chbDisplayText.Location = New System.Drawing.Point(40, 8)
		Me.chbDisplayText.Name = "chbDisplayText"
		Me.chbDisplayText.Size = New System.Drawing.Size(200, 20)
		Me.chbDisplayText.TabIndex = 0
		Me.chbDisplayText.Text = "Display text"
		'
		'chbFollowMouse
		'
		Me.chbFollowMouse.Location = New System.Drawing.Point(40, 32)
		Me.chbFollowMouse.Name = "chbFollowMouse"
		Me.chbFollowMouse.Size = New System.Drawing.Size(200, 20)
		Me.chbFollowMouse.TabIndex = 1
		Me.chbFollowMouse.Text = "Follow mouse"
		'
		'lblMousePos
		'
		Me.lblMousePos.Location = New System.Drawing.Point(8, 60)
		Me.lblMousePos.Name = "lblMousePos"
		Me.lblMousePos.Size = New System.Drawing.Size(140, 20)
		Me.lblMousePos.Text = "Mouse position (x,y):"
		'
		'tbMousePos
		'
		Me.tbMousePos.Location = New System.Drawing.Point(150, 58)
		Me.tbMousePos.Name = "tbMousePos"
		Me.tbMousePos.Size = New System.Drawing.Size(90, 20)
		Me.tbMousePos.TabIndex = 2
		'
		'cmdGerman
		'
		Me.cmdGerman.Image = Global.MouseFinder.My.Resources.deutschland
		Me.cmdGerman.Location = New System.Drawing.Point(8, 88)
		Me.cmdGerman.Name = "cmdGerman"
		Me.cmdGerman.Size = New System.Drawing.Size(36, 28)
		Me.cmdGerman.TabIndex = 3
		'
		'cmdEnglish
		'
		Me.cmdEnglish.Image = Global.MouseFinder.My.Resources.grossbritanien
		Me.cmdEnglish.Location = New System.Drawing.Point(48, 88)
		Me.cmdEnglish.Name = "cmdEnglish"
		Me.cmdEnglish.Size = New System.Drawing.Size(36, 28)
		Me.cmdEnglish.TabIndex = 4
		'
		'cmdCloseAll
		'
		Me.cmdCloseAll.Location = New System.Drawing.Point(150, 88)
		Me.cmdCloseAll.Name = "cmdCloseAll"
		Me.cmdCloseAll.Size = New System.Drawing.Size(90, 28)
		Me.cmdCloseAll.TabIndex = 5
		Me.cmdCloseAll.Text = "Close all"
		'
		'frmConfig
		'
		Me.ClientSize = New System.Drawing.Size(248, 146)
		Me.Controls.Add(Me.chbDisplayText)
		Me.Controls.Add(Me.chbFollowMouse)
		Me.Controls.Add(Me.lblMousePos)
		Me.Controls.Add(Me.tbMousePos)
		Me.Controls.Add(Me.cmdGerman)
		Me.Controls.Add(Me.cmdEnglish)
		Me.Controls.Add(Me.cmdCloseAll)
		Me.ControlBox = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmConfig"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "MouseFinder Settings"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
