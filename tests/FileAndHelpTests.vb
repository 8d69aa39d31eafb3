Imports System.IO

' File > Print Chart, Save Chart Bitmap and Exit, and the Help menu.
Public Class FileAndHelpTests
    <Fact>
    Public Sub PrintChartPrintsThePageIntoTheTempFolder()
        ' The test expects printing to write this fixed-name bitmap in the temp folder; deleting
        ' it first means the load below only succeeds if this run's print wrote it, and its size
        ' must match the chart control's size.
        Dim Page = Path.Combine(Path.GetTempPath(), "chart-print.bmp")
        File.Delete(Page)
        Using Main = StartMain()
            Main.mnuPrint.PerformClick()
            Using Picture As New Bitmap(Page)
                Assert.Equal(Main.StockChartX1.Size, Picture.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SaveChartBitmapSavesTheChartAsDrawn()
        Dim Target = Path.Combine(Path.GetTempPath(), "chart-saved.bmp")
        File.Delete(Target)
        Using Main = StartMain()
            ' The first modal dialog must be a save dialog whose filter box shows "Bitmap Files";
            ' it gets the target path typed in. The second answer cancels the dialog that the
            ' second click opens.
            Dim Clock = Answer(Sub(Dialog)
                                   Assert.Equal("Bitmap Files", Dialog.Controls.OfType(Of ComboBox)().First().Text)
                                   Typing(Target)(Dialog)
                               End Sub, AddressOf Cancel)
            Main.mnuSaveBitmap.PerformClick()
            ' At maps record 10's close price to a chart pixel through the chart's own private XOf
            ' and YOf, so the check follows the chart's current scaling.
            Dim Candle = At(Main, 10, Main.StockChartX1.GetValue("msft.close", 10))
            Using Picture As New Bitmap(Target)
                ' The saved picture must hold the chart as drawn: row 100 at that candle's x is
                ' expected to be background white, while the candle's close point is one of the
                ' two candle colours.
                Assert.Equal(Color.White.ToArgb(), Picture.GetPixel(Candle.X, 100).ToArgb())
                Assert.Contains(Picture.GetPixel(Candle.X, Candle.Y).ToArgb(), {Color.Lime.ToArgb(), Color.Red.ToArgb()})
            End Using
            Main.mnuSaveBitmap.PerformClick()
            Assert.Empty(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        ' No Using block here, because Exit itself is expected to dispose the window.
        Dim Main = StartMain()
        Main.mnuExit.PerformClick()
        Assert.True(Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutShowsTheHelpFormWhichEnterCloses()
        Using Main = StartMain()
            Dim Shown As Form = Nothing, ClosedByEnter As Boolean
            Dim Clock = Answer(Sub(Dialog)
                                   Shown = Dialog
                                   ' &H100 is the Windows key-down message; aiming an Enter
                                   ' key-down at the help text box and pre-processing it follows
                                   ' the form's key routing, and the added handler records whether
                                   ' that Enter reaches the OK button.
                                   Dim Text = CType(Dialog, frmHelp).txtHelp, Enter = Message.Create(Text.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                                   AddHandler CType(Dialog, frmHelp).cmdOK.Click, Sub() ClosedByEnter = True
                                   Text.Focus()
                                   Text.PreProcessMessage(Enter)
                                   ' Closing the dialog ends its modal loop even if Enter did not,
                                   ' so the About click returns and the asserts can run.
                                   Dialog.Close()
                               End Sub)
            Main.mnuAbout.PerformClick()
            Assert.IsType(Of frmHelp)(Shown)
            Assert.True(ClosedByEnter)
        End Using
    End Sub

    <Fact>
    Public Sub ContentsReachesTheHelpViewer()
        Using Main = StartMain()
            Main.mnuContents.PerformClick()
        End Using
    End Sub
End Class
