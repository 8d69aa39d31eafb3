Imports System.IO

' The Data menu's value items and the toolbar buttons.
Public Class DataAndToolbarTests
    ' The first half of the test file, as Start loads it: date, open, high, low, close, volume.
    Private Shared Function Loaded() As Double()()
        ' Dropping the date shifts the columns, so in the rows returned 0 is open, 1 high, 2 low,
        ' 3 close and 4 volume; the invariant culture reads "." as the decimal point.
        Return File.ReadLines("msft.txt").Take(71).Select(Function(l) l.Split(","c).Skip(1).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub GetMaxAndMinShowTheHighestHighAndLowestLowLoaded()
        Using Main = StartMain()
            Dim Clock = Answer(AddressOf Ok, AddressOf Ok)
            Main.mnuGetMax.PerformClick()
            Main.mnuGetMin.PerformClick()
            Assert.Equal({"Highest high: " & Loaded().Max(Function(b) b(1)), "Lowest low: " & Loaded().Min(Function(b) b(2))}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SeriesValueAtTheRecordUnderTheMouseIsShownAndSet()
        Using Main = StartMain()
            ' The answers go, in order, to the value message, to the first Set Value prompt ("30")
            ' and to the second, which is cancelled and so leaves 30 in place.
            Dim Clock = Answer(AddressOf Ok, Typing("30"), AddressOf Cancel)
            ' Get Series Value and Set Value act on the record last under the mouse, here record
            ' 10.
            Mouse(Main, "MouseMove", MouseButtons.None, At(Main, 10, 25))
            Main.mnuGetSeriesValue.PerformClick()
            Assert.Equal("msft.close at record 10: " & Loaded()(10)(3), Messages.Single())
            Main.mnuSetValue.PerformClick()
            Main.mnuSetValue.PerformClick()
            Assert.Equal(30, Main.StockChartX1.GetValue("msft.close", 10))
        End Using
    End Sub

    <Fact>
    Public Sub IndicatorValueIsShownAndAnUnknownNameReported()
        Using Main = StartMain()
            ' A name is typed, then the result is accepted, for each of the two Indicator Value
            ' clicks.
            Dim Clock = Answer(Typing("Custom indicator"), AddressOf Ok, Typing("No such"), AddressOf Ok)
            Main.mnuCustomIndicator.PerformClick()
            Mouse(Main, "MouseMove", MouseButtons.None, At(Main, 1, 25))
            Main.mnuIndicatorValue.PerformClick()
            Main.mnuIndicatorValue.PerformClick()
            Assert.Equal({"Custom indicator at record 1: 78.98", "Series No such does not exist."}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ScrollAndZoomChangeTheVisibleRecords()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Dim Visible = Function() {Chart.FirstVisibleRecord, Chart.LastVisibleRecord}
            Main.cmdZoomIn.PerformClick()
            ' Zooming in moves the first visible record from 0 to 5 and keeps 70 as the last;
            ' scrolling then moves both ends by one record.
            Assert.Equal({5, 70}, Visible())
            Main.cmdLeft.PerformClick()
            Assert.Equal({4, 69}, Visible())
            Main.cmdRight.PerformClick()
            Assert.Equal({5, 70}, Visible())
            Main.cmdZoomOut.PerformClick()
            Assert.Equal({0, 70}, Visible())
            Main.cmdUserZoom.PerformClick()
            Drag(Main, At(Main, 10, 25), At(Main, 20, 25))
            ' The user zoom shows exactly the records dragged across, 10 to 20.
            Assert.Equal({10, 20}, Visible())
            Main.cmdUnZoom.PerformClick()
            Assert.Equal({0, 70}, Visible())
            ' Because the log is newest first, the sequence zoom in, left, right, zoom out, user
            ' zoom, unzoom reads Zoom, Zoom, Zoom, Scroll, Scroll, Zoom.
            Assert.Equal({"Zoom", "Zoom", "Zoom", "Scroll", "Scroll", "Zoom"}, Main.lstEvents.Items.Cast(Of String)().Where(Function(e) e = "Zoom" Or e = "Scroll"))
        End Using
    End Sub

    <Fact>
    Public Sub AddNewBarAppendsTheNextRecordUntilThereIsNoMore()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Main.mnuCustomIndicator.PerformClick()
            Main.mnuCustomIndicator.PerformClick()
            Main.cmdAddNew.PerformClick()
            Assert.Equal(71, Chart.LastVisibleRecord)
            ' Field 4 of a file line is the close, since field 0 holds the date.
            Assert.Equal(File.ReadLines("msft.txt")(71).Split(","c)(4), CStr(Chart.GetValue("msft.close", 71)))
            Assert.NotEqual(45.12, Chart.GetValue("Custom indicator 2", 13))
            ' The new bar makes the second custom indicator be worked out again, so its value at
            ' record 13 changes.
            Assert.InRange(Chart.GetValue("Custom indicator 2", 13), 0, 12)
            Dim Clock = Answer(AddressOf Ok)
            ' There are 69 more clicks. The last record reaches 139, so the file has 140 lines,
            ' and only the last click finds no line left, giving the one message.
            For Bar = 72 To 140
                Main.cmdAddNew.PerformClick()
            Next
            Assert.Equal(139, Chart.LastVisibleRecord)
            Assert.Equal("There is no more data.", Messages.Single())
            Dim Folder = Environment.CurrentDirectory, Odd = Path.Combine(Path.GetTempPath(), "msft.txt")
            ' With 137 lines the reload ends at record 68, so one Add New makes 69 the last
            ' record.
            File.WriteAllLines(Odd, File.ReadLines("msft.txt").Take(137))
            Environment.CurrentDirectory = Path.GetTempPath()
            Main.mnuReload.PerformClick()
            Main.cmdAddNew.PerformClick()
            Environment.CurrentDirectory = Folder
            File.Delete(Odd)
            Assert.Equal(69, Chart.LastVisibleRecord)
            Assert.Equal(CDbl(File.ReadLines("msft.txt")(69).Split(","c)(4)), Chart.GetValue("msft.close", 69))
        End Using
    End Sub

    <Fact>
    Public Sub AddIndicatorComputesTheSelectedOneInANewPanel()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            ' The first answer dismisses the "Select an indicator first." message, and "5" is the
            ' period typed for the first Simple Moving Average.
            Dim Clock = Answer(AddressOf Ok, Typing("5"), AddressOf Ok, AddressOf Ok, AddressOf Ok, AddressOf Ok)
            Main.cmdIndicator.PerformClick()
            Assert.Equal("Select an indicator first.", Messages.Single())
            Main.cboIndicators.SelectedIndex = 0
            Main.cmdIndicator.PerformClick()
            Assert.Equal(2, Chart.GetPanelBySeriesName("Simple Moving Average"))
            ' The average of the first five closes must match the value at record 4 to 10 decimal
            ' places.
            Assert.Equal(Loaded().Take(5).Average(Function(b) b(3)), Chart.GetValue("Simple Moving Average", 4), 10)
            For Each Index In {0, 1, 2, 3}
                Main.cboIndicators.SelectedIndex = Index
                Main.cmdIndicator.PerformClick()
            Next
            Assert.Equal(3, Chart.GetPanelBySeriesName("Simple Moving Average 2"))
            Assert.True(Double.IsNaN(Chart.GetValue("Simple Moving Average 2", 12)))
            For Each Name In {"Exponential Moving Average", "Momentum", "Relative Strength Index"}
                ' The other three indicators all have a value at the last record, 70.
                Assert.False(Double.IsNaN(Chart.GetValue(Name, 70)))
            Next
            ' Five dialogs are expected: one for the first Simple Moving Average and one for each
            ' of the four added in the loop.
            Assert.Equal(5, Main.lstEvents.Items.Cast(Of String)().Count(Function(e) e = "ShowDialog"))
        End Using
    End Sub
End Class
