' Drawing > Add Horizontal Line and Add Text Object, and the Colors and Styles menus.
Public Class DrawingColorsStylesTests
    <Fact>
    Public Sub ColoursPickedAreUsedByTheChart()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            ' The seven colours are picked in the order the menu items are clicked below, so each
            ' one can be matched to its chart property.
            Dim Clock = Answer(Picking(Color.FromArgb(10, 20, 30)), Picking(Color.FromArgb(40, 50, 60)), Picking(Color.FromArgb(70, 80, 90)), Picking(Color.FromArgb(100, 110, 120)), Picking(Color.FromArgb(130, 140, 150)), Picking(Color.FromArgb(160, 170, 180)), Picking(Color.FromArgb(190, 200, 210)))
            Main.mnuForeColor.PerformClick()
            Main.mnuBackColor.PerformClick()
            Main.mnuGridColor.PerformClick()
            Main.mnuUpColor.PerformClick()
            Main.mnuDownColor.PerformClick()
            Main.MenuItem1.PerformClick()
            Main.mnuGradientBottom.PerformClick()
            Assert.Equal({Color.FromArgb(10, 20, 30), Color.FromArgb(40, 50, 60), Color.FromArgb(70, 80, 90), Color.FromArgb(100, 110, 120), Color.FromArgb(130, 140, 150), Color.FromArgb(160, 170, 180), Color.FromArgb(190, 200, 210)},
                         {Chart.ForeColor, Chart.BackColor, Chart.GridColor, Chart.UpColor, Chart.DownColor, Chart.GradientTop, Chart.GradientBottom}.Select(Function(c) Color.FromArgb(c.ToArgb())))
        End Using
    End Sub

    <Fact>
    Public Sub SeriesBarAndUpDownColoursAreSetForTheCloseAndTheBarUnderTheMouse()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            ' Body is the middle of a record's candle body, halfway between its open and its
            ' close.
            Dim Body = Function(r As Integer) At(Main, r, (Chart.GetValue("msft.open", r) + Chart.GetValue("msft.close", r)) / 2)
            ' Records are sorted by rise, close minus open. Rise(0) is the largest up candle, and
            ' Rise.Last() the largest fall.
            Dim Rise = Enumerable.Range(0, 71).OrderByDescending(Function(r) Chart.GetValue("msft.close", r) - Chart.GetValue("msft.open", r))
            ' In order: the series colour, the up colour, the down colour, and the colour for the
            ' bar under the mouse.
            Dim Clock = Answer(Picking(Color.Navy), Picking(Color.Teal), Picking(Color.Olive), Picking(Color.Maroon))
            Main.mnuSeriesColor.PerformClick()
            Main.mnuSeriesUpDownColors.PerformClick()
            ' The mouse rests on the second-largest rise, so Bar Color paints only that record.
            Mouse(Main, "MouseMove", MouseButtons.None, Body(Rise(1)))
            Main.mnuBarColor.PerformClick()
            Using Picture = Drawn(Main)
                Assert.Equal(Color.Teal.ToArgb(), Picture.GetPixel(Body(Rise(0)).X, Body(Rise(0)).Y).ToArgb())
                Assert.Equal(Color.Olive.ToArgb(), Picture.GetPixel(Body(Rise.Last()).X, Body(Rise.Last()).Y).ToArgb())
                Assert.Equal(Color.Maroon.ToArgb(), Picture.GetPixel(Body(Rise(1)).X, Body(Rise(1)).Y).ToArgb())
            End Using
            ' Bar style 0 draws the candles in the series colour (Navy); style 1 goes back to the
            ' up and down colours. The two checks always exclude each other.
            Main._mnuBarStyle_0.PerformClick()
            Assert.Equal({True, False}, {Main._mnuBarStyle_0.Checked, Main._mnuBarStyle_1.Checked})
            Using Picture = Drawn(Main)
                Assert.Equal(Color.Navy.ToArgb(), Picture.GetPixel(Body(Rise(0)).X, Body(Rise(0)).Y).ToArgb())
            End Using
            Main._mnuBarStyle_1.PerformClick()
            Assert.Equal({False, True}, {Main._mnuBarStyle_0.Checked, Main._mnuBarStyle_1.Checked})
            Using Picture = Drawn(Main)
                Assert.Equal(Color.Teal.ToArgb(), Picture.GetPixel(Body(Rise(0)).X, Body(Rise(0)).Y).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AHorizontalLineAtThePriceTypedCanBeDeleted()
        Using Main = StartMain()
            Dim Price = Main.StockChartX1.GetValue("msft.close", 70)
            ' The first prompt is cancelled and adds no line. The second accepts the price
            ' offered, and the line's name shows this is the last close.
            Dim Clock = Answer(AddressOf Cancel, AddressOf Ok)
            Main.mnuAddHorizontalLine.PerformClick()
            Main.mnuAddHorizontalLine.PerformClick()
            Choose(Main, Main.ctmDeleteObject, Main.mniDeleteObject)
            Mouse(Main, "MouseDown", MouseButtons.Right, At(Main, 2, Price))
            Assert.StartsWith("ItemRightClick: Horizontal Line " & Price & ",", Main.lstEvents.Items(0))
            Mouse(Main, "MouseDown", MouseButtons.Left, At(Main, 2, Price))
            ' Once the line is deleted, a left click at the same point hits nothing and only shows
            ' the info panel.
            Assert.Equal("ShowInfoPanel", Main.lstEvents.Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub TextTypedIsPlacedWhereTheUserClicks()
        Using Main = StartMain()
            ' Empty text places no object, so the first click only shows the info panel.
            Dim Clock = Answer(Typing(""), Typing("Hello"))
            Main.mnuAddText.PerformClick()
            Drag(Main, At(Main, 3, 29.5), At(Main, 3, 29.5))
            Assert.Equal("ShowInfoPanel", Main.lstEvents.Items(0))
            Main.mnuAddText.PerformClick()
            Drag(Main, At(Main, 3, 29.5), At(Main, 3, 29.5))
            Mouse(Main, "MouseDown", MouseButtons.Left, At(Main, 3, 29.5))
            Assert.StartsWith("ItemLeftClick: Hello,", Main.lstEvents.Items(1))
        End Using
    End Sub

    <Fact>
    Public Sub StyleTogglesAndWickWidth()
        Using Main = StartMain()
            Dim Chart = Main.StockChartX1
            Main.mnuGradientValueView.PerformClick()
            Assert.True(Main.mnuGradientValueView.Checked And Chart.GradientValueView)
            Main.mnuThreeD.PerformClick()
            ' 3-D style starts on, so one click clears both the menu check and the chart property.
            ' The other toggles start off.
            Assert.False(Main.mnuThreeD.Checked Or Chart.ThreeDStyle)
            Main.mnuWideCandles.PerformClick()
            Assert.True(Main.mnuWideCandles.Checked And Chart.WideCandles)
            Main.mnuDarvasBoxes.PerformClick()
            Assert.True(Main.mnuDarvasBoxes.Checked And Chart.DarvasBoxes)
            Dim Clock = Answer(Typing("3"))
            Main.mnuWickWidth.PerformClick()
            Assert.Equal(3, Chart.WickWidth)
        End Using
    End Sub
End Class
