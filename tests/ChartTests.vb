Imports System.IO

' Loading, saving and reloading the chart, its drawings, indicators and series, and its mouse events.
Public Class ChartTests
    ''' <summary>
    ''' Joins the whole event log into one string, so a test can look for an entry with Contains or
    ''' Matches without knowing where it sits in the list.
    ''' </summary>
    Private Shared Function Events(Main As frmMain) As String
        Return String.Join("|", Main.lstEvents.Items.Cast(Of String)())
    End Function

    <Fact>
    Public Sub StartLoadsTheFirstHalfOfTheTestFileAndFillsTheComboBoxes()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            ' Records are counted from 0, so a last visible record of 70 means 71 records are
            ' loaded.
            Assert.Equal(70, Chart.LastVisibleRecord)
            Assert.Equal(27.29, Chart.GetValue("msft.close", 0))
            Assert.Equal(Chart.ToJulianDate(2004, 1, 2, 12, 0, 0), Main.GetJDate("2004-01-02"))
            ' GetJDate gives the Julian date at noon, which is why the line above passes the hour
            ' 12; 2004-01-02 becomes 2453007.0.
            Assert.Equal(2453007.0, Main.GetJDate("2004-01-02"))
            ' The volume goes in panel 1, which leaves panel 0 to the price series.
            Assert.Equal(1, Chart.GetPanelBySeriesName("msft.volume"))
            Assert.Equal({"Simple Moving Average", "Exponential Moving Average", "Momentum", "Relative Strength Index"}, Main.cboIndicators.Items.Cast(Of String)())
            Assert.Equal({"Standard", "Point and Figure", "Renko", "Kagi"}, Main.cboPriceStyles.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub ReloadClearsTheChartAndLoadsItAgain()
        Using Main = StartMain()
            ' An indicator is added first, so the reload has something to clear; a panel of -1
            ' means that no such series is left.
            Main.mnuCustomIndicator.PerformClick()
            Main.mnuReload.PerformClick()
            Assert.Equal(-1, Main.StockChartX1.GetPanelBySeriesName("Custom indicator"))
            Assert.Equal(1, Main.StockChartX1.GetPanelBySeriesName("msft.volume"))
            Assert.Equal(70, Main.StockChartX1.LastVisibleRecord)
        End Using
    End Sub

    <Fact>
    Public Sub ReloadReportsAMissingOrMalformedTestFileAndClosesIt()
        Using Main = StartMain()
            Dim Folder = Environment.CurrentDirectory, Bad = Path.Combine(Path.GetTempPath(), "msft.txt")
            ' The form opens msft.txt by its relative name, so moving the current folder makes it
            ' read the file written in the temp folder.
            Environment.CurrentDirectory = Path.GetTempPath()
            File.Delete(Bad)
            ' Three reloads should fail: the file is missing, a line has only two fields, and a
            ' date has month 13 and day 45.
            Dim Clock = Answer(AddressOf Ok, AddressOf Ok, AddressOf Ok)
            Main.mnuReload.PerformClick()
            For Each Content In {"2004-01-02,27.5", "2004-01-02,27.5,27.56,27.03,27.29,2" & vbLf & "2004-13-45,27,28,26,27,1"}
                File.WriteAllText(Bad, Content)
                Main.mnuReload.PerformClick()
            Next
            File.Delete(Bad)
            ' The folder is put back before the asserts, so a failing assert does not leave later
            ' tests reading from the temp folder.
            Environment.CurrentDirectory = Folder
            Assert.Equal(3, Messages.Count)
            Assert.All(Messages, Sub(Message) Assert.StartsWith("Could not load", Message))
        End Using
    End Sub

    <Fact>
    Public Sub SaveChartThenLoadChartBringsTheChartBack()
        Dim File = Path.Combine(Path.GetTempPath(), "chart-test.scf")
        ' An old file is deleted first, so only this save can make the load succeed.
        IO.File.Delete(File)
        Using Main = StartMain()
            Dim Clock = Answer(Typing(File), Typing(File))
            Main.mnuSave.PerformClick()
            Main.mnuReload.PerformClick()
            ' The indicator is added after the save, so a load that brings back the saved chart
            ' must drop it again.
            Main.mnuCustomIndicator.PerformClick()
            Main.mnuLoad.PerformClick()
            Assert.Equal(-1, Main.StockChartX1.GetPanelBySeriesName("Custom indicator"))
            Assert.Equal(1, Main.StockChartX1.GetPanelBySeriesName("msft.volume"))
            Assert.Equal(27.29, Main.StockChartX1.GetValue("msft.close", 0))
        End Using
    End Sub

    <Fact>
    Public Sub ACancelledFileDialogDoesNothing()
        Using Main = StartMain()
            Dim Clock = Answer(AddressOf Cancel, AddressOf Cancel)
            Main.mnuSave.PerformClick()
            Main.mnuLoad.PerformClick()
            Assert.Empty(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SymbolsAppearAtTheirRecordsAndTheUserSymbolWhereTheUserPutsIt()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Main.mnuAddSymbols.PerformClick()
            Main.mnuAddFileBmp.PerformClick()
            ' A drag of no length places the bitmap symbol at record 5, price 29, where the loop
            ' later looks for "Test".
            Drag(Main, At(Main, 5, 29), At(Main, 5, 29))
            ' Each entry is name|record|series. The click goes to that series' value at that
            ' record, or to price 29 when no series is given; "Buy 1|50|msft.low", for example,
            ' clicks at record 50's low.
            For Each Symbol In {"Buy 1|50|msft.low", "Sell 1|55|msft.high", "Exit 1|65|msft.low", "Smile|25|msft.low", "Pin|40|msft.low", "Test|5|"}
                Dim Part = Symbol.Split("|"c)
                Mouse(Main, "MouseDown", MouseButtons.Left, At(Main, CInt(Part(1)), If(Part(2) = "", 29, Chart.GetValue(Part(2), CInt(Part(1))))))
                ' The trailing comma holds the match to the whole name, so "Buy 1" could not be
                ' met by a longer name such as "Buy 10".
                Assert.Contains("ItemLeftClick: " & Part(0) & ",", Events(Main))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EachLineStudyIsDrawnByADrag()
        Using Main = StartMain()
            Dim Studies = {Main.mnuTrendLine, Main.mnuEllipse, Main.mnuRectangle, Main.mnuSpeedLines, Main.mnuGannFan, Main.mnuFibonacciArcs, Main.mnuFibonacciFan, Main.mnuFibonacciRetracements, Main.mnuFibonacciTimeZones, Main.mnuTironeLevels, Main.mnuQuadrantLines, Main.mnuRaffRegression, Main.mnuErrorChannels}
            For Each Study In Studies
                ' The log is cleared for each study, so a click on the study drawn before cannot
                ' satisfy the match.
                Main.lstEvents.Items.Clear()
                Study.PerformClick()
                Drag(Main, At(Main, 2, 29.5), At(Main, 8, 29.2))
                ' The click is at the start point of the drag, and it must hit the newly drawn
                ' study.
                Mouse(Main, "MouseDown", MouseButtons.Left, At(Main, 2, 29.5))
                Assert.Matches("ItemLeftClick: \d", Events(Main))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheSolidRectangleIsFilledBehindTheCandles()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Main.mnuSolidRectangle.PerformClick()
            ' The rectangle spans records 20 to 40 and prices 29 down to 25.
            Drag(Main, At(Main, 20, 29), At(Main, 40, 25))
            Using Picture = Drawn(Main)
                ' Inside lies halfway between records 29 and 30, at price 26.5: within the
                ' rectangle but in the gap between candles. Candle is the middle of record 30's
                ' body.
                Dim Inside = New Point((At(Main, 29, 0).X + At(Main, 30, 0).X) \ 2, At(Main, 29, 26.5).Y), Candle = At(Main, 30, (Chart.GetValue("msft.open", 30) + Chart.GetValue("msft.close", 30)) / 2)
                Assert.Equal(Color.LightSteelBlue.ToArgb(), Picture.GetPixel(Inside.X, Inside.Y).ToArgb())
                ' The fill shows in the gap but not over the candle body, so the rectangle lies
                ' behind the candles.
                Assert.NotEqual(Color.LightSteelBlue.ToArgb(), Picture.GetPixel(Candle.X, Candle.Y).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub IndicatorHelpShowsTheFileAndTheSelectedIndicator()
        Using Main = StartMain()
            Dim Clock = Answer(AddressOf Ok, AddressOf Ok)
            Main.cmdHelp.PerformClick()
            Main.cboIndicators.SelectedIndex = 1
            Main.cmdHelp.PerformClick()
            ' [\s\S]* lets the match run across line breaks between the file name and the final
            ' word.
            Assert.Matches("TA\.chm[\s\S]*Contents$", Messages(0))
            Assert.EndsWith("Exponential Moving Average", Messages(1))
        End Using
    End Sub

    <Fact>
    Public Sub GetAllSeriesNamesShowsEachSeriesWithItsPanelAndType()
        Using Main = StartMain()
            Dim Clock = Answer(AddressOf Ok, AddressOf Ok, AddressOf Ok, AddressOf Ok, AddressOf Ok)
            Main.mnuSeriesNames.PerformClick()
            Assert.Equal(5, Messages.Count)
            ' The type numbers follow the SeriesType enumeration: 2 is a candle series and 4 a
            ' histogram series.
            Assert.Equal("Name: msft.close" & vbCrLf & "Panel: 0" & vbCrLf & "Series Type: 2", Messages(3))
            Assert.Equal("Name: msft.volume" & vbCrLf & "Panel: 1" & vbCrLf & "Series Type: 4", Messages(4))
        End Using
    End Sub

    <Fact>
    Public Sub TwoCustomIndicatorsGetTheirOwnPanelsAndValues()
        Using Main = StartMain()
            Main.mnuCustomIndicator.PerformClick()
            Main.mnuCustomIndicator.PerformClick()
            Assert.Equal(2, Main.StockChartX1.GetPanelBySeriesName("Custom indicator"))
            ' The second indicator with the same base name gets the suffix " 2" and the next
            ' panel.
            Assert.Equal(3, Main.StockChartX1.GetPanelBySeriesName("Custom indicator 2"))
            Assert.Equal(78.98, Main.StockChartX1.GetValue("Custom indicator", 1))
            Assert.Equal(45.12, Main.StockChartX1.GetValue("Custom indicator 2", 13))
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOffersDeleteSeriesAndDeleteObject()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Choose(Main, Main.ctmDeleteSeries, Main.mniDeleteSeries)
            Mouse(Main, "MouseDown", MouseButtons.Right, At(Main, 10, Chart.GetValue("msft.volume", 10) / 2, 1))
            ' The log is newest first, so the deletion is one entry below the top.
            Assert.Equal("DeleteSeries: msft.volume", Main.lstEvents.Items(1))
            Assert.Equal(-1, Chart.GetPanelBySeriesName("msft.volume"))

            ' Symbols are added so that a Buy 1 sits at record 50's low for the next right-click.
            Main.mnuAddSymbols.PerformClick()
            Choose(Main, Main.ctmDeleteObject, Main.mniDeleteObject)
            Mouse(Main, "MouseDown", MouseButtons.Right, At(Main, 50, Chart.GetValue("msft.low", 50)))
            Assert.StartsWith("ItemRightClick: Buy 1,", Main.lstEvents.Items(0))
            Choose(Main, Main.ctmDeleteObject, Main.mniDeleteObject)
            Mouse(Main, "MouseDown", MouseButtons.Right, At(Main, 2, 29.6))
            Assert.StartsWith("ItemRightClick: Panel 1,", Main.lstEvents.Items(0))
            ' Deleting the object clicked at price 29.6 on record 2 takes the close series with
            ' it.
            Assert.Equal(-1, Chart.GetPanelBySeriesName("msft.close"))
        End Using
    End Sub

    <Fact>
    Public Sub ItemsThatNeedTheDeletedPriceSeriesReportAnError()
        Using Main = StartMain()
            Dim Clock = Answer(Enumerable.Repeat(Of Action(Of Form))(AddressOf Ok, 10).ToArray())
            For Each Name In {"msft.close", "msft.high", "msft.low"}
                Main.StockChartX1.RemoveSeries(Name)
            Next
            For Each Item In {Main.mnuResetYScale, Main.mnuGetMax, Main.mnuGetMin, Main.mnuSeriesColor, Main.mnuSeriesUpDownColors, Main.mnuAddSymbols, Main.mnuAddFileBmp}
                Item.PerformClick()
            Next
            Main.cmdAddNew.PerformClick()
            ' With close, high and low removed, each of the seven menu items and the Add New
            ' button shows one message: eight in all.
            Assert.Equal(8, Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MouseMovesAndClicksAreShownAndLogged()
        Using Main = StartMain()
            Dim Candle = At(Main, 10, Main.StockChartX1.GetValue("msft.close", 10))
            Mouse(Main, "MouseMove", MouseButtons.None, Candle)
            Assert.Equal("Record 10, X=" & Candle.X & ", Y=" & Candle.Y, Main.txtMouse.Text)
            Mouse(Main, "MouseDown", MouseButtons.Left, Candle)
            Mouse(Main, "MouseDoubleClick", MouseButtons.Left, Candle)
            ' Only the text before the first comma is compared. The log is newest first: the move,
            ' then the press (left click, then series selection), then the double click (info
            ' panel, then double-click item).
            Assert.Equal({"ItemDoubleClick: msft.close", "ShowInfoPanel", "SelectSeries: msft.close", "ItemLeftClick: msft.close", "ItemMouseMove: msft.close"}, Main.lstEvents.Items.Cast(Of String)().Select(Function(e) e.Split(","c)(0)))
        End Using
    End Sub
End Class
