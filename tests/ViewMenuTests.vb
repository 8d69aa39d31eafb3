Imports STOCKCHARTXLib

' The View menu.
Public Class ViewMenuTests
    <Fact>
    Public Sub ScaleTypeAndAlignmentAreChosenOneAtATime()
        Using Main = StartMain()
            ' Scale types and alignments behave as radio groups: checking one item clears its
            ' sibling's check and sets the matching chart property.
            Main._mnuScale_0.PerformClick()
            Assert.Equal({True, False}, {Main._mnuScale_0.Checked, Main._mnuScale_1.Checked})
            Assert.Equal(ScaleType.SemiLog, Main.StockChartX1.ScaleType)
            Main._mnuAlign_1.PerformClick()
            Assert.Equal({False, True}, {Main._mnuAlign_0.Checked, Main._mnuAlign_1.Checked})
            Assert.Equal(ScaleAlignment.Left, Main.StockChartX1.ScaleAlignment)
        End Using
    End Sub

    <Fact>
    Public Sub GridsToggleEachOnItsOwn()
        Using Main = StartMain()
            ' After one click each, X grid ends on and Y grid ends off, so each item flips only
            ' its own check and setting.
            Main._mnuGrid_0.PerformClick()
            Main._mnuGrid_1.PerformClick()
            Assert.Equal({True, False}, {Main._mnuGrid_0.Checked, Main._mnuGrid_1.Checked})
            Assert.Equal({True, False}, {Main.StockChartX1.XGrid, Main.StockChartX1.YGrid})
        End Using
    End Sub

    <Fact>
    Public Sub ScaleDecimalsAndRightSpaceTakeTheValueTypedAndNothingElse()
        Using Main = StartMain()
            ' Answers go to dialogs in the order they open. Decimals takes "3", then a cancel,
            ' then an empty entry, and precision stays 3. Right space takes "5", then "many",
            ' whose rejection box is noted by Ok. The empty entry must raise no message box, or
            ' the next answer would be used up on it.
            Dim Clock = Answer(Typing("3"), AddressOf Cancel, Typing(""), Typing("5"), Typing("many"), AddressOf Ok)
            Main.mnuScaleDecimals.PerformClick()
            Main.mnuScaleDecimals.PerformClick()
            Main.mnuScaleDecimals.PerformClick()
            Assert.Equal(3, Main.StockChartX1.ScalePrecision)
            Main.mnuRightDrawingSpace.PerformClick()
            Main.mnuRightDrawingSpace.PerformClick()
            Assert.Equal(5, Main.StockChartX1.RightDrawingSpace)
            Assert.Single(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RealtimeModeShowsTheLastTick()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            ' The tick is looked for 3 pixels in from the chart's right edge, at the height of
            ' record 70's close.
            Dim Tick = New Point(Chart.Width - 3, At(Main, 70, Chart.GetValue("msft.close", 70)).Y)
            ' The first click turns realtime on and the second turns it off. The tick point must
            ' be black only while it is on.
            For Each Shown In {True, False}
                Main.mnuRealtime.PerformClick()
                Assert.Equal(Shown, Main.mnuRealtime.Checked)
                Using Picture = Drawn(Main)
                    Assert.Equal(Shown, Picture.GetPixel(Tick.X, Tick.Y).ToArgb() = Color.Black.ToArgb())
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TogglesFlipTheirCheckMarksAndSettings()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Main.mnuRecordLabels.PerformClick()
            ' And on two Booleans requires both the check mark and the chart setting to be on.
            Assert.True(Main.mnuRecordLabels.Checked And Chart.ShowRecordsForXLabels)
            Main.mnuSeperators.PerformClick()
            Assert.True(Main.mnuSeperators.Checked And Chart.PanelSeparators)
            Main.mnuSeperatorBorders.PerformClick()
            Assert.True(Main.mnuSeperatorBorders.Checked And Chart.PanelBorders)
            Main.mnuCrosshairs.PerformClick()
            Assert.True(Main.mnuCrosshairs.Checked And Chart.CrossHairs)
            Main.mnuTitles.PerformClick()
            ' Titles and the value panel start on, so one click turns both off; Or fails if either
            ' stayed on.
            Assert.False(Main.mnuTitles.Checked Or Chart.DisplayTitles)
            Main.mnuLeftClickValuePanel.PerformClick()
            Assert.False(Main.mnuLeftClickValuePanel.Checked Or Chart.ValuePanel)
            ' With the value panel off, a left press on a candle must log no ShowInfoPanel event.
            Mouse(Main, "MouseDown", MouseButtons.Left, At(Main, 10, Chart.GetValue("msft.close", 10)))
            Assert.DoesNotContain("ShowInfoPanel", Main.lstEvents.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub SetYScaleFixesThePriceScaleUntilReset()
        Using Main = StartMain()
            ' Each Set Y Scale click asks for two values, the first becoming the top. Cancelling
            ' the second value of the first click leaves the scale as it was. The second click
            ' sets 40 and 20, so 40 lands where the highest high was drawn.
            Dim Clock = Answer(Typing("40"), AddressOf Cancel, Typing("40"), Typing("20"))
            ' Only Y is used, so the record index does not matter.
            Dim Top = At(Main, 0, Main.StockChartX1.GetMaxValue("msft.high")).Y
            Main.mnuSetYScale.PerformClick()
            Assert.Equal(Top, At(Main, 0, Main.StockChartX1.GetMaxValue("msft.high")).Y)
            Main.mnuSetYScale.PerformClick()
            Assert.Equal(Top, At(Main, 0, 40).Y)
            Main.mnuResetYScale.PerformClick()
            Assert.Equal(Top, At(Main, 0, Main.StockChartX1.GetMaxValue("msft.high")).Y)
        End Using
    End Sub
End Class
