' Keys pressed on the marker of the built program, with the pointer on it.
Public Class KeyTests
	<Fact>
	Public Sub CtrlCCopiesTheLastMeasureOrAsksForOne()
		Try
			StartMarker("")
			Xdo("mousemove 310 310 key ctrl+c")
			Assert.Contains("Please measure first", MessageText())
			EndBundles()
			StartMarker("")
			Xdo("mousemove 305 305 keydown shift sleep 0.3 mousemove 325 318 sleep 0.3 mousemove 310 312 sleep 0.3 keyup shift sleep 0.3 mousemove 310 310 key ctrl+c")
			Assert.True(WaitFor(Function() Run("xclip", "-o -selection clipboard") = "x=305, y=305, w=5, h=7"))
		Finally
			EndBundles()
		End Try
	End Sub

	<Fact>
	Public Sub F1ShowsTheHelp()
		Try
			StartMarker("")
			Xdo("mousemove 310 310 key F1")
			Assert.Contains("Move MouseFinder Icon", MessageText())
		Finally
			EndBundles()
		End Try
	End Sub

	<Fact>
	Public Sub EscapeAndAltF4Quit()
		Try
			Dim marker As Process = StartMarker("")
			Xdo("mousemove 310 310 key Escape")
			Assert.True(marker.WaitForExit(5000))
			marker = StartMarker("")
			Xdo("mousemove 310 310 key alt+F4")
			Assert.True(marker.WaitForExit(5000))
		Finally
			EndBundles()
		End Try
	End Sub

	' Without a window manager Mono has no active window, and SendKeys, which forwards the digit,
	' sends nothing: openbox stands in for the desktop here.
	<Fact>
	Public Sub TypedDigitLandsInMousePositionAndEnterMovesThePointer()
		Dim desktop As Process = Process.Start("openbox")
		Try
			Pump(1000)
			StartMarker("")
			Xdo("mousemove 310 310 key 3")
			Assert.True(Shows("^MouseFinder Settings$"))
			Xdo("key ctrl+a ctrl+c")
			Assert.True(WaitFor(Function() Run("xclip", "-o -selection clipboard") = "3"))
			Xdo("key End type 00,200")
			Xdo("key Return")
			Assert.True(WaitFor(Function() Xdo("getmouselocation").StartsWith("x:300 y:200 ")))
			Xdo("key ctrl+a BackSpace Return")
			Assert.True(Shows("^OK$"))
			Assert.StartsWith("x:300 y:200 ", Xdo("getmouselocation"))
			Assert.Contains("two whole numbers", MessageText())
		Finally
			EndBundles()
			desktop.Kill()
			desktop.WaitForExit()
		End Try
	End Sub
End Class
