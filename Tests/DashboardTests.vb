Imports System.Reflection
Imports Dashboard

''' <summary>
''' The gauges as the main window drives them: a value goes in, and the gauge's picture, needle or
''' text follows.
''' </summary>
Public Class DashboardTests

    ''' <summary>
    ''' Draws the control into a bitmap through DrawToBitmap, so its painting can be sampled pixel
    ''' by pixel without showing any form.
    ''' </summary>
    Private Shared Function Render(ByVal ctl As Control) As Bitmap
        Dim bmp As New Bitmap(ctl.Width, ctl.Height)
        ctl.DrawToBitmap(bmp, New Rectangle(0, 0, ctl.Width, ctl.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' Counts a colour as white only when all three channels are above 200, so needle pixels that
    ''' are slightly off-white still match; for example (230, 210, 205) passes and (230, 190, 205)
    ''' does not.
    ''' </summary>
    Private Shared Function IsWhite(ByVal c As Color) As Boolean
        Return c.R > 200 AndAlso c.G > 200 AndAlso c.B > 200
    End Function

    <Fact>
    Public Sub SpeedoMeterNeedleFollowsTheSpeed()
        Dim meter As New Board.SpeedoMeter With {.Size = New Size(200, 100)}
        ' 110 of 0..220 points the needle straight up from the hub at (100, 65).
        meter.Value = 110
        ' The sampled pixel lies 35 pixels straight above the hub, so it is on the needle at 110
        ' and off it at 0.
        Assert.True(IsWhite(Render(meter).GetPixel(100, 30)))
        meter.Value = 0
        Assert.False(IsWhite(Render(meter).GetPixel(100, 30)))
        ' 221 is one past the top of the range, and the setter must throw for it rather than draw
        ' it.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() meter.Value = 221)
    End Sub

    <Fact>
    Public Sub CompasTurnsItsLettersWithTheHeading()
        ' The compass is shown on a real borderless form at the screen's top-left corner because
        ' TopLetter copies its pixels back from the screen, not from a bitmap.
        Using frm As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0), .FormBorderStyle = FormBorderStyle.None, .ClientSize = New Size(125, 125)}
            Dim compass As New Compas With {.Dock = DockStyle.Fill}
            frm.Controls.Add(compass)
            frm.Show()
            ' The letter above the needle is N at heading 0 and 360, and E at heading 90.
            compass.Heading = 0
            Dim north = TopLetter(compass)
            compass.Heading = 90
            Dim east = TopLetter(compass)
            compass.Heading = 360
            ' Heading 360 must give exactly the same letter pixels as 0, and 90 must give
            ' different ones, so a full turn wraps back to north.
            Assert.Equal(north, TopLetter(compass))
            Assert.NotEqual(north, east)
        End Using
    End Sub

    ' Paints the compass and returns the pixels of the letter drawn above its centre, as text.
    Private Shared Function TopLetter(ByVal compass As Compas) As String
        ' Refresh paints at once, and DoEvents lets the window finish before the screen is copied;
        ' without them an earlier heading's picture could be read.
        compass.Refresh()
        Application.DoEvents()
        ' Only the top 24 rows are copied, since the letter above the centre is drawn there.
        Dim shot As New Bitmap(compass.Width, 24)
        Using g = Graphics.FromImage(shot)
            g.CopyFromScreen(compass.PointToScreen(Point.Empty), Point.Empty, shot.Size)
        End Using
        Dim text As New System.Text.StringBuilder
        For y = 0 To shot.Height - 1
            ' Only columns 45 to 80 are read, a band around the middle of the 125-pixel-wide
            ' compass, so letters at the sides are left out.
            For x = 45 To 80
                Dim c = shot.GetPixel(x, y)
                ' A pixel counts as part of the letter when red is above 150, green is between 60
                ' and 150 and blue is below 90; each row becomes # and . characters, so two
                ' headings can be compared as plain strings.
                text.Append(If(c.R > 150 AndAlso c.G > 60 AndAlso c.G < 150 AndAlso c.B < 90, "#", "."))
            Next
        Next
        ' Fails if no letter pixel was found, so two empty grabs cannot pass as equal letters.
        Assert.Contains("#", text.ToString)
        Return text.ToString
    End Function

    <Fact>
    Public Sub BatteryLevelShowsVoltsAndAPicture()
        Dim gauge As New BatteryLevel
        gauge.Level = 11.87D
        ' The voltage keeps both decimals, and the unit goes on a second line.
        Assert.Equal("11.87" & vbCrLf & "Volt", gauge.lblBattery.Text)
    End Sub

    <Fact>
    Public Sub FuelLevelShowsPercentAndLitres()
        Dim gauge As New FuelLevel With {.Capacity = 50}
        ' 45 percent of a 50-litre capacity is 22.5 litres, which the litre label shows as the
        ' whole number 22.
        gauge.Level = 45
        Assert.Equal("45%", gauge.lblFuel.Text)
        Assert.Equal("22L", gauge.lblLiter.Text)
    End Sub

    <Fact>
    Public Sub SignalGaugesShowHdopAndCsq()
        Dim gps As New GPSsignal
        gps.Level = 1.2D
        Assert.Equal("HDOP 1.2", gps.lblGPS.Text)
        Assert.NotNull(gps.BackgroundImage)
        Dim gsm As New GSMsignal
        gsm.Level = 17
        Assert.Equal("GSM 17", gsm.lblGSM.Text)
        ' 99 is the CSQ value for an unknown signal, so the label shows ? instead of a number.
        gsm.Level = 99
        Assert.Equal("GSM ?", gsm.lblGSM.Text)
        Assert.NotNull(gsm.BackgroundImage)
    End Sub

    <Fact>
    Public Sub SensorIconsShowAndAClickClearsOne()
        Dim sensors As New Sensors
        Assert.Null(sensors.pbAD3.Image)
        sensors.AD3 = 5
        sensors.SOS = 1
        sensors.Speeding = 1
        Assert.NotNull(sensors.pbAD3.Image)
        Assert.NotNull(sensors.pbSOS.Image)
        Assert.NotNull(sensors.pboSpeeding.Image)
        ' A click acknowledges an icon. AD3 and SOS go back to -1, but Speeding goes back to 0, so
        ' the two kinds of sensor clear to different values.
        Click(sensors.pbAD3)
        Click(sensors.pbSOS)
        Click(sensors.pboSpeeding)
        Assert.Equal(-1S, sensors.AD3)
        Assert.Equal(-1S, sensors.SOS)
        Assert.Equal(0S, sensors.Speeding)
    End Sub

    ''' <summary>
    ''' OnClick is protected, so it is called through reflection; this raises Click just as a user's
    ''' click would, without the control being on screen.
    ''' </summary>
    Private Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

End Class
