<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Acts on the marker as a user would, through xdotool, and reads what the screen shows.
Module Helpers
	Public ReadOnly Bundle As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory.Replace("/tests/bin/", "/src/bin/"), "MouseFinder")
	Public ReadOnly LightYellow As Color = Color.FromArgb(255, 255, 192)

	' Runs body on a new thread, where My.Forms makes a new marker and settings window, and hides them after.
	Sub OnNewThread(ByVal body As Action)
		Dim failure As Exception = Nothing
		Dim t As New Threading.Thread(Sub()
			Try
				body()
			Catch ex As Exception
				failure = ex
			Finally
				MouseFinder.My.MyProject.Forms.frmConfig.Hide()
				MouseFinder.My.MyProject.Forms.frmMain.Hide()
			End Try
		End Sub)
		t.Start()
		t.Join()
		If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
	End Sub

	Function ShowMarker() As MouseFinder.frmMain
		Dim marker As MouseFinder.frmMain = MouseFinder.My.MyProject.Forms.frmMain
		marker.Show()
		Pump(300)
		Return marker
	End Function

	Sub Pump(ByVal ms As Integer)
		Dim watch As Stopwatch = Stopwatch.StartNew()
		While watch.ElapsedMilliseconds < ms
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		End While
	End Sub

	Function Run(ByVal file As String, ByVal args As String) As String
		Dim p As Process = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
		Dim output As String = p.StandardOutput.ReadToEnd()
		p.WaitForExit()
		Return output
	End Function

	Function Xdo(ByVal args As String) As String
		Return Run("xdotool", args)
	End Function

	' Drags with the left button from (x, y) to 40 px right and 30 px down, in two steps.
	Sub DragBy40And30(ByVal x As Integer, ByVal y As Integer)
		Xdo("mousemove " & x & " " & y & " mousedown 1 sleep 0.1 mousemove " & x + 20 & " " & y + 10 & " sleep 0.1 mousemove " & x + 40 & " " & y + 30 & " sleep 0.1 mouseup 1")
	End Sub

	Function Grab(ByVal area As Rectangle) As Bitmap
		Dim bmp As New Bitmap(area.Width, area.Height)
		Using g As Graphics = Graphics.FromImage(bmp)
			g.CopyFromScreen(area.Location, Point.Empty, area.Size)
		End Using
		Return bmp
	End Function

	Function IsColor(ByVal expected As Color, ByVal actual As Color) As Boolean
		Return Math.Abs(CInt(expected.R) - actual.R) + Math.Abs(CInt(expected.G) - actual.G) + Math.Abs(CInt(expected.B) - actual.B) < 60
	End Function

	' Black pixels inside the marker's border: the digits it draws.
	Function BlackInside(ByVal marker As Rectangle) As Integer
		Dim bmp As Bitmap = Grab(marker)
		For x As Integer = 2 To bmp.Width - 3
			For y As Integer = 2 To bmp.Height - 3
				If IsColor(Color.Black, bmp.GetPixel(x, y)) Then BlackInside += 1
			Next
		Next
	End Function

	Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
		For i As Integer = 1 To 50
			If condition() Then Return True
			Pump(100)
		Next
		Return False
	End Function

	' Waits until a visible window whose name matches the pattern shows.
	Function Shows(ByVal pattern As String) As Boolean
		Return WaitFor(Function() Xdo("search --onlyvisible --name """ & pattern & """").Length > 0)
	End Function

	' Clicks the mouse button 5 px inside the control's top-left corner.
	Sub ClickOn(ByVal control As Control, ByVal button As Integer)
		Dim place As Point = control.PointToScreen(New Point(5, 5))
		Xdo("mousemove " & place.X & " " & place.Y & " click " & button)
	End Sub

	' The visible markers and message boxes of started instances, as xdotool prints their places.
	Function Windows() As String
		Return Xdo("search --onlyvisible --name ^MouseFinder$ getwindowgeometry %@").Replace(vbLf & "  Geometry:", "")
	End Function

	' The text of the open message box, which Mono's box copies with Ctrl+C.
	Function MessageText() As String
		Assert.True(Shows("^OK$"))
		Xdo("search --onlyvisible --name ^OK$ mousemove --window %1 2 2 key ctrl+c")
		Return Run("xclip", "-o -selection clipboard")
	End Function

	Function StartBundle(ByVal args As String) As Process
		Return Process.Start(New ProcessStartInfo(Bundle, args) With {.UseShellExecute = False, .WorkingDirectory = IO.Path.GetDirectoryName(Bundle)})
	End Function

	' Starts the built program with its marker at 300,300 and waits until the marker shows.
	Function StartMarker(ByVal args As String) As Process
		Dim p As Process = StartBundle("x=300 y=300 " & args)
		Assert.True(WaitFor(Function() Windows().Contains("Position: 300,300")))
		Pump(300)
		Return p
	End Function

	Sub EndBundles()
		For Each p As Process In Process.GetProcessesByName("MouseFinder")
			p.Kill()
			p.WaitForExit()
		Next
	End Sub
End Module
