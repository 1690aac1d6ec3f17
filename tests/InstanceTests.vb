' The built program, started as the README says, for what ends the process or starts another.
Public Class InstanceTests
	<Fact>
	Public Sub CommandLinePlacesSizesAndRejectsOverflow()
		Try
			' The empty x= and the bare txt sit among valid arguments; the expected place 100,120
			' and size 48x40 show that x=100 still holds after the empty x=.
			StartBundle("x=100 x= y=120 w=48 h=40 txt")
			Assert.True(WaitFor(Function() Windows().Contains("Position: 100,120 (screen: 0) 48x40")))
			Pump(300)
			Assert.True(IsColor(LightYellow, Grab(New Rectangle(100, 120, 48, 40)).GetPixel(2, 1)))
			' Ending the first instance here leaves the message box of the next start as the only
			' window named OK that MessageText can find.
			EndBundles()
			' 99999999999 is beyond the Integer maximum of 2147483647, so the program is expected
			' to answer with a message box, not a marker.
			StartBundle("x=99999999999")
			Assert.Contains("Invalid command line parameter values", MessageText())
		Finally
			EndBundles()
		End Try
	End Sub

	<Fact>
	Public Sub DoubleClickStartsAnotherInstanceUpRight()
		Try
			StartBundle("x=200 y=300 w=40 h=40 txt")
			Assert.True(WaitFor(Function() Windows().Contains("Position: 200,300 (screen: 0) 40x40")))
			Xdo("mousemove 210 310 click --repeat 2 --delay 80 1")
			' The second marker is expected 16 px right and 16 px up of the first: 200+16=216,
			' 300-16=284, with the same 40x40 size.
			Assert.True(WaitFor(Function() Windows().Contains("Position: 216,284 (screen: 0) 40x40")))
			Assert.Equal(2, Process.GetProcessesByName("MouseFinder").Length)
			Pump(300)
			' Pixel 38,38 is screen point 254,322, outside the first marker's 200..239 by
			' 300..339, so light yellow there comes from the second marker.
			Assert.True(IsColor(LightYellow, Grab(New Rectangle(216, 284, 40, 40)).GetPixel(38, 38)))
		Finally
			EndBundles()
		End Try
	End Sub

	<Fact>
	Public Sub CloseAllEndsEveryInstance()
		Try
			StartBundle("x=100 y=100")
			StartBundle("x=600 y=500")
			Assert.True(WaitFor(Function() Windows().Contains("Position: 600,500 (screen: 0) 32x32") AndAlso Windows().Contains("Position: 100,100 (screen: 0) 32x32")))
			Xdo("mousemove 110 110 click 3")
			Assert.True(Shows("^Close all$"))
			' The "Close all" button of the settings window opened by the right click on the first
			' marker is clicked 5 px inside its corner; both processes must then end.
			Xdo("search --onlyvisible --name ""^Close all$"" mousemove --window %1 5 5 click 1")
			Assert.True(WaitFor(Function() Process.GetProcessesByName("MouseFinder").Length = 0))
		Finally
			EndBundles()
		End Try
	End Sub
End Class
