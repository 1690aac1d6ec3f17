' The marker and its settings window in this process, as the program joins them.
Public Class MarkerTests
	<Fact>
	Public Sub StartShowsYellowTopMostMarkerAtScreenCentre()
		' OnNewThread gives each test fresh forms, so a box checked in one test does not carry
		' into the next.
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			Assert.Equal(New Size(32, 32), marker.Size)
			Assert.True(marker.TopMost)
			Assert.Equal(FormBorderStyle.None, marker.FormBorderStyle)
			Assert.True(IsColor(Color.Yellow, Grab(marker.Bounds).GetPixel(2, 1)))
			' Mono gives the form a width of 102 before Load sizes it, which moves it up to 35 px left.
			Dim centre As Rectangle = Screen.PrimaryScreen.Bounds
			' The marker is 32 px wide, so Left+16 is its centre; the range allows up to 40 px
			' left of the screen centre for the early width of 102.
			Assert.InRange(marker.Left + 16, centre.Width \ 2 - 40, centre.Width \ 2 + 1)
			Assert.InRange(marker.Top + 16, centre.Height \ 2 - 8, centre.Height \ 2 + 8)
		End Sub)
	End Sub

	<Fact>
	Public Sub ArrowHeadPointsTowardsThePointer()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			Xdo("mousemove " & marker.Right + 100 & " " & marker.Top + 16)
			Pump(200)
			Dim bmp As Bitmap = Grab(marker.Bounds)
			' 24,13 and 7,13 are mirror points on the middle row; the magenta head must appear
			' only on the pointer's side.
			Assert.True(IsColor(Color.Magenta, bmp.GetPixel(24, 13)), "head on the right")
			Assert.True(IsColor(Color.Yellow, bmp.GetPixel(7, 13)), "no head on the left")
			Xdo("mousemove " & marker.Left - 100 & " " & marker.Top + 16)
			Pump(200)
			bmp = Grab(marker.Bounds)
			Assert.True(IsColor(Color.Magenta, bmp.GetPixel(7, 13)), "head on the left")
			Assert.True(IsColor(Color.Yellow, bmp.GetPixel(24, 13)), "no head on the right")
		End Sub)
	End Sub

	<Fact>
	Public Sub DisplayTextShowsCoordinatesOnLightYellow()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			' No black pixel inside the border before Display text; afterwards more than 20 are
			' expected from the digits, with light yellow behind them.
			Assert.Equal(0, BlackInside(marker.Bounds))
			MouseFinder.My.MyProject.Forms.frmConfig.chbDisplayText.Checked = True
			Pump(200)
			Assert.True(IsColor(LightYellow, Grab(marker.Bounds).GetPixel(2, 1)))
			Assert.True(BlackInside(marker.Bounds) > 20)
		End Sub)
	End Sub

	<Fact>
	Public Sub ShiftMeasuresOnWhite()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			' Shift goes down with the pointer 4 px inside the marker, then the pointer moves 16
			' px right and 10 px down while it is held.
			Xdo("mousemove " & marker.Left + 4 & " " & marker.Top + 4 & " keydown shift")
			Pump(200)
			Xdo("mousemove " & marker.Left + 20 & " " & marker.Top + 14)
			Pump(200)
			Assert.True(IsColor(Color.White, Grab(marker.Bounds).GetPixel(2, 1)))
			Assert.True(BlackInside(marker.Bounds) > 20)
			Xdo("keyup shift")
			Pump(200)
			' Releasing Shift is expected to bring back the plain yellow of the idle marker.
			Assert.True(IsColor(Color.Yellow, Grab(marker.Bounds).GetPixel(2, 1)))
		End Sub)
	End Sub

	<Fact>
	Public Sub LeftDragMovesTheMarker()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			Dim start As Point = marker.Location
			' The press lands 5 px inside the marker, and the drag ends 40 px right and 30 px
			' down, so Location must move by exactly that.
			DragBy40And30(start.X + 5, start.Y + 5)
			Pump(300)
			Assert.Equal(New Point(start.X + 40, start.Y + 30), marker.Location)
		End Sub)
	End Sub

	' Without a window manager nothing keeps the marker on top: windowraise stands in for one.
	<Fact>
	Public Sub RightClickTogglesSettingsWindowThatMovesWithTheMarker()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			Dim config As MouseFinder.frmConfig = MouseFinder.My.MyProject.Forms.frmConfig
			ClickOn(marker, 3)
			Pump(300)
			Assert.True(config.Visible)
			Assert.Equal(marker.Location, config.Location)
			' The drag grips the settings window 100 px in from its left; the marker must then
			' stand at the window's new place.
			DragBy40And30(config.Left + 100, config.Top + 8)
			Pump(300)
			Assert.Equal(config.Location, marker.Location)
			' The settings window sits at the marker's place and covers it, so the marker is
			' raised before the second right click can reach it.
			Xdo("search --onlyvisible --name ^MouseFinder$ windowraise mousemove " & marker.Left + 5 & " " & marker.Top + 5 & " click 3")
			Pump(300)
			Assert.False(config.Visible)
		End Sub)
	End Sub

	<Fact>
	Public Sub FollowMouseKeepsTheMarkerBelowRightOfThePointer()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			MouseFinder.My.MyProject.Forms.frmConfig.chbFollowMouse.Checked = True
			Xdo("mousemove 300 200")
			Pump(200)
			' Pointer at 300,200 and marker at 301,201: one pixel right and one below.
			Assert.Equal(New Point(301, 201), marker.Location)
		End Sub)
	End Sub

	<Fact>
	Public Sub FlagButtonsTurnTheSettingsAndTooltipGermanAndBackToEnglish()
		OnNewThread(Sub()
			Dim marker As MouseFinder.frmMain = ShowMarker()
			Dim config As MouseFinder.frmConfig = MouseFinder.My.MyProject.Forms.frmConfig
			' The five settings captions and the marker's tooltip are joined with | so one Equal
			' compares them all.
			Dim texts As Func(Of String) = Function() String.Join("|", config.Text, config.chbDisplayText.Text, config.chbFollowMouse.Text, config.lblMousePos.Text, config.cmdCloseAll.Text, marker.ToolTip1.GetToolTip(marker))
			ClickOn(marker, 3)
			Pump(300)
			' cmdGerman_Click sets Language to "de" and raises evNewLanguage; the texts of both
			' windows are expected to follow.
			ClickOn(config.cmdGerman, 1)
			Pump(300)
			Assert.Equal("MouseFinder Einstellungen|Text anzeigen|Der Maus folgen|Mausposition (x,y):|Alle beenden|F1: Hilfe", texts())
			ClickOn(config.cmdEnglish, 1)
			Pump(300)
			Assert.Equal("MouseFinder Settings|Display text|Follow mouse|Mouse position (x,y):|Close all|F1: help", texts())
		End Sub)
	End Sub
End Class
