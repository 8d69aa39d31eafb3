Option Compare Text
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.ColorTranslator

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one bar of the price file after LoadData has parsed it. Data is an array of these.
    ''' LoadData fills it, and LoadChart and cmdAddNew_Click append its fields to the five msft
    ''' series.
    ''' </summary>
    Private Structure BarData 'Holds Date/Open/High/Low/Close/Volume Information
        ''' <summary>
        ''' Julian date from GetJDate. Every AppendValue for this bar uses it as the x value.
        ''' </summary>
        Dim jDate As Double
        Dim OpenPrice As Double
        Dim HighPrice As Double
        Dim LowPrice As Double
        Dim ClosePrice As Double
        Dim Volume As Double
    End Structure

    ''' <summary>
    ''' Opening this menu runs the same action as clicking it.
    ''' </summary>
    Public Sub mnuSave_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Popup
        mnuSave_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' A cancelled dialog returns an empty name, so nothing is saved. Any error raised by the
    ''' dialog or by SaveFile jumps to L0, which shows the error's description and number instead of
    ''' ending the program.
    ''' </summary>
    Public Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
        On Error GoTo L0
        Dim FileName As String = OpenSaveDialog()
        ' The control writes the chart to the chosen path. The file name is used exactly as the
        ' dialog returned it.
        If FileName <> "" Then StockChartX1.SaveFile(FileName)
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuLoad_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoad.Popup
        mnuLoad_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Follows mnuSave_Click. OpenLoadDialog by default lists .scf files and accepts only files
    ''' that exist, and errors from LoadFile are reported through the same message box.
    ''' </summary>
    Public Sub mnuLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoad.Click
        On Error GoTo L0
        Dim FileName As String = OpenLoadDialog()
        If FileName <> "" Then StockChartX1.LoadFile(FileName)
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuAddSymbols_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddSymbols.Popup
        mnuAddSymbols_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' These symbols expect msft.low and msft.high to have records 50, 55 and 65. If GetValue or
    ''' AddSymbolObject raises an error, the symbols after it are skipped and L0 shows the error.
    ''' </summary>
    Public Sub mnuAddSymbols_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddSymbols.Click
        On Error GoTo L0
        ' Each symbol is placed at a record index and at that record's low or high value. The
        ' tooltip stop is the low at record 50 minus 1; for example, a low of 27.40 gives a stop
        ' of $26.40.
        StockChartX1.AddSymbolObject(0, StockChartX1.GetValue("msft.low", 50), 50, STOCKCHARTXLib.SymbolType.LimitBuy, "Buy 1", "Buy MSFT here" + vbCrLf + "and place stop at $" & CStr(CDec(StockChartX1.GetValue("msft.low", 50) - 1)))
        ' The sell symbol sits on the high of record 55 rather than on a low.
        StockChartX1.AddSymbolObject(0, StockChartX1.GetValue("msft.high", 55), 55, STOCKCHARTXLib.SymbolType.LimitSell, "Sell 1", "Sell MSFT NOW BEFORE YOU GO BROKE!!!")
        StockChartX1.AddSymbolObject(0, StockChartX1.GetValue("msft.low", 65), 65, STOCKCHARTXLib.SymbolType.Exit, "Exit 1", "EXIT!")

        ' Unlike the three calls above, this one passes no record or price, only the symbol type,
        ' a name and the tooltip text.
        StockChartX1.AddUserSymbolObject(STOCKCHARTXLib.SymbolType.Exit, "Test", "This is a user" + vbCrLf + "defined symbol")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuAddFileBmp_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddFileBmp.Popup
        mnuAddFileBmp_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' The smiley goes at the low of record 25 and the pin at the low of record 40. If the first
    ''' call raises an error, for example because smiley.bmp is missing, L0 reports it and the pin
    ''' is not added.
    ''' </summary>
    Public Sub mnuAddFileBmp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddFileBmp.Click
        On Error GoTo L0
        ' The bitmaps are loaded from the current working directory, which may differ from the
        ' executable's folder.
        StockChartX1.AddSymbolObjectFromFile(0, StockChartX1.GetValue("msft.low", 25), 25, Environment.CurrentDirectory & "\smiley.bmp", "Smile", "This smiley is " & vbCrLf & Environment.CurrentDirectory & "\Smiley.bmp")
        ' The pin gets an empty tooltip.
        StockChartX1.AddSymbolObjectFromFile(0, StockChartX1.GetValue("msft.low", 40), 40, Environment.CurrentDirectory & "\Pin.bmp", "Pin", "")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    ''' <summary>
    ''' Uses the same TA.chm from the working directory as mnuContents_Click.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' SelectedIndex is -1 when no indicator is selected in the combo box.
        StockChartX1.ShowHelp(Environment.CurrentDirectory & "\TA.chm", cboIndicators.SelectedIndex)
    End Sub

    Public Sub mnuTrendLine_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        mnuTrendLine_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Makes the same call as mnuTrendLine_Click_1, but with a fixed name instead of a time-based
    ''' one.
    ''' </summary>
    Public Sub mnuTrendLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        StockChartX1.AddUserTrendLine("My Trend Line")
    End Sub

    Private Sub mniDeleteSeries_Click(sender As Object, e As EventArgs) Handles mniDeleteSeries.Click
        ' m_name holds the item from the most recent right-click.
        StockChartX1.RemoveSeries(m_name)
        ' CtlUpdate redraws the chart, so the removed series disappears at once.
        StockChartX1.CtlUpdate()
    End Sub

    Private Sub mniDeleteObject_Click(sender As Object, e As EventArgs) Handles mniDeleteObject.Click
        ' m_objectType and m_name hold the item from the most recent right-click.
        StockChartX1.RemoveObject(m_objectType, m_name)
        ' RemoveObject takes both the type and the name saved in ItemRightClick. CtlUpdate then
        ' redraws.
        StockChartX1.CtlUpdate()
    End Sub

    ''' <summary>
    ''' Like the Zoom, Scroll, ShowDialog, ShowInfoPanel and SelectSeries handlers below, this only
    ''' adds a line to lstEvents and leaves the chart unchanged.
    ''' </summary>
    Private Sub StockChartX1_DeleteSeries(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_DeleteSeriesEvent) Handles StockChartX1.DeleteSeries
        LogEvent("DeleteSeries: " & eventArgs.name)
    End Sub

    Private Sub StockChartX1_ItemDoubleClick(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_ItemDoubleClickEvent) Handles StockChartX1.ItemDoubleClick
        LogEvent("ItemDoubleClick: " & eventArgs.name & ", X=, " & CStr(eventArgs.x) & "Y=" & CStr(eventArgs.y))
    End Sub

    Private Sub StockChartX1_ItemLeftClick(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_ItemLeftClickEvent) Handles StockChartX1.ItemLeftClick
        LogEvent("ItemLeftClick: " & eventArgs.name & ", X=, " & CStr(eventArgs.x) & "Y=" & CStr(eventArgs.y))
    End Sub

    ''' <summary>
    ''' Mouse moves over an item can arrive many times a second. Each one goes through LogEvent,
    ''' which keeps lstEvents trimmed to its size limit.
    ''' </summary>
    Private Sub StockChartX1_ItemMouseMove(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_ItemMouseMoveEvent) Handles StockChartX1.ItemMouseMove
        LogEvent("ItemMouseMove: " & eventArgs.name & ", X=, " & CStr(eventArgs.x) & "Y=" & CStr(eventArgs.y))
    End Sub

    ''' <summary>
    ''' Records where and on what the user right-clicked, shows the delete menu that fits the item's
    ''' type, then logs the click. The saved fields keep their values until the next right-click, so
    ''' a Delete chosen later from either menu acts on this item.
    ''' </summary>
    Private Sub StockChartX1_ItemRightClick(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_ItemRightClickEvent) Handles StockChartX1.ItemRightClick

        ' Show ContextMenu
        m_X = eventArgs.x
        m_Y = eventArgs.y
        ' Point is a structure, so Loc starts at (0, 0) and its fields can be assigned directly.
        Dim Loc As Point
        ' The event's x and y are relative to the control. Adding the control's Left and Top gives
        ' form coordinates, which is what ContextMenu.Show expects with Me as the owner.
        Loc.X = m_X + StockChartX1.Left
        ' For example, a click at (120, 40) on a control whose Left is 10 and Top is 60 shows the
        ' menu at (130, 100) on the form.
        Loc.Y = m_Y + StockChartX1.Top
        ' The name and type are kept so the Delete menu handlers can act on this item after the
        ' menu closes.
        m_name = eventArgs.name
        m_objectType = eventArgs.objectType
        ' Series types get the series menu, which calls RemoveSeries. Panels, symbols and line
        ' studies get the object menu, which calls RemoveObject. Other types show no menu but are
        ' still logged.
        If eventArgs.objectType = STOCKCHARTXLib.ObjectType.LineSeries Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.CandleSeries Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.PriceSeries Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.HistogramSeries Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.IndicatorSeries Then ' Series
            ctmDeleteSeries.Show(Me, Loc)
            StockChartX1.Update()
        ElseIf eventArgs.objectType = STOCKCHARTXLib.ObjectType.StudyPanel Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.UserSymbolObject Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.LineStudy Or eventArgs.objectType = STOCKCHARTXLib.ObjectType.SymbolObject Then ' Symbols
            ctmDeleteObject.Show(Me, Loc)
        End If

        ' Logging comes after the menu code, so it runs for every object type, including types
        ' that get no menu.
        LogEvent("ItemRightClick: " & eventArgs.name & ", X=, " & CStr(eventArgs.x) & "Y=" & CStr(eventArgs.y))
    End Sub

    Private Sub StockChartX1_Zoom(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StockChartX1.Zoom
        LogEvent("Zoom")
    End Sub

    Private Sub StockChartX1_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StockChartX1.Scroll
        LogEvent("Scroll")
    End Sub

    Private Sub StockChartX1_ShowDialog(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StockChartX1.ShowDialog
        LogEvent("ShowDialog")
    End Sub

    Private Sub StockChartX1_ShowInfoPanel(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StockChartX1.ShowInfoPanel
        LogEvent("ShowInfoPanel")
    End Sub

    Private Sub StockChartX1_SelectSeries(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_SelectSeriesEvent) Handles StockChartX1.SelectSeries
        LogEvent("SelectSeries: " & eventArgs.name)
    End Sub

    ''' <summary>
    ''' m_record is read by mnuBarColor, mnuGetSeriesValue, mnuSetValue and mnuIndicatorValue. Those
    ''' menus therefore act on the record the mouse last crossed on the chart.
    ''' </summary>
    Private Sub StockChartX1_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_MouseMoveEvent) Handles StockChartX1.MouseMoveEvent
        On Error Resume Next
        ' The record under the mouse is kept in m_record. Errors while updating the text box are
        ' ignored.
        m_record = eventArgs.record
        txtMouse.Text = "Record " & CStr(eventArgs.record) & ", X=" & CStr(eventArgs.x) & ", Y=" & CStr(eventArgs.y)
    End Sub

    ''' <summary>
    ''' Draws the real-time last-tick label for msft.close. Both checks below must pass, or the
    ''' handler returns without drawing anything.
    ''' </summary>
    Private Sub StockChartX1_PaintEvent(ByVal eventSender As Object, ByVal eventArgs As AxSTOCKCHARTXLib._DStockChartXEvents_PaintEvent) Handles StockChartX1.PaintEvent
        Dim MainPanel As Integer
        ' The panel is looked up on every paint, so the check still matches after panels are added
        ' or removed.
        MainPanel = StockChartX1.GetPanelBySeriesName("msft.close")

        ' The control raises PaintEvent once per panel. The last-tick label is drawn only while
        ' the panel holding msft.close is being painted.
        If (MainPanel <> eventArgs.panel) Then
            Exit Sub
        End If

        ' Show Real-Time labels
        If StockChartX1.RealTimeXLabels = 0 Then
            Exit Sub
        End If

        ' The label shows the close of the last visible record, not the last loaded one.
        StockChartX1.ShowLastTick("msft.close", StockChartX1.GetValue("msft.close", StockChartX1.LastVisibleRecord))

    End Sub

    ''' <summary>
    ''' Runs for each indicator the control reports after frmMain_Load calls EnumIndicators.
    ''' cmdIndicator_Click passes an item's position in cboIndicators as the indicator type, so
    ''' items must stay in the order they were added here.
    ''' </summary>
    Private Sub StockChartX1_EnumIndicator(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_EnumIndicatorEvent) Handles StockChartX1.EnumIndicator
        cboIndicators.Items.Add(e.indicatorName)
    End Sub

    ''' <summary>
    ''' Filled in the same way when frmMain_Load calls EnumPriceStyles.
    ''' </summary>
    Private Sub StockChartX1_EnumPriceStyle(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_EnumPriceStyleEvent) Handles StockChartX1.EnumPriceStyle
        cboPriceStyles.Items.Add(e.priceStyleName)
    End Sub

    Private Sub mnuSeriesNames_Click(sender As Object, e As EventArgs) Handles mnuSeriesNames.Click
        ' The control answers through StockChartX1_EnumSeriesEvent, which shows one message box
        ' for each event it raises.
        StockChartX1.EnumSeries()
    End Sub

    Private Sub StockChartX1_EnumSeriesEvent(sender As Object, e As AxSTOCKCHARTXLib._DStockChartXEvents_EnumSeriesEvent) Handles StockChartX1.EnumSeriesEvent
        ' The series type is shown as its numeric enum value.
        MsgBox("Name: " & e.name & vbCrLf & "Panel: " & CStr(e.panel) & vbCrLf & "Series Type: " & CStr(CInt(e.typeOfSeries)), vbOKOnly)
    End Sub

    Private Sub mnuTrendLine_Click_1(sender As Object, e As EventArgs) Handles mnuTrendLine.Click
        ' CStr(Now) gives the current date and time as text, so trend lines drawn in different
        ' seconds get different names.
        StockChartX1.AddUserTrendLine(CStr(Now))
    End Sub

    Private Sub mnuEllipse_Click(sender As Object, e As EventArgs) Handles mnuEllipse.Click
        ' Each drawing menu from here down starts a line study of one type, named by the current
        ' time as in mnuTrendLine_Click_1. StockChartX1_UserDrawingComplete receives that name and
        ' study type.
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.Ellipse, CStr(Now))
    End Sub

    Private Sub mnuRectangle_Click(sender As Object, e As EventArgs) Handles mnuRectangle.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.Rectangle, CStr(Now))
    End Sub

    Private Sub mnuSolidRectangle_Click(sender As Object, e As EventArgs) Handles mnuSolidRectangle.Click
        Dim Name As String
        ' This fixed name is matched in UserDrawingComplete, which makes this rectangle solid and
        ' sends it to the back. Studies drawn with other names are not changed.
        Name = "Test z-Order Back"
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.Rectangle, Name)
    End Sub

    Private Sub mnuSpeedLines_Click(sender As Object, e As EventArgs) Handles mnuSpeedLines.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.SpeedLines, CStr(Now))
    End Sub

    Private Sub mnuGannFan_Click(sender As Object, e As EventArgs) Handles mnuGannFan.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.GannFan, CStr(Now))
    End Sub

    Private Sub mnuFibonacciArcs_Click(sender As Object, e As EventArgs) Handles mnuFibonacciArcs.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.FibonacciArcs, CStr(Now))
    End Sub

    Private Sub mnuFibonacciFan_Click(sender As Object, e As EventArgs) Handles mnuFibonacciFan.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.FibonacciFan, CStr(Now))
    End Sub

    Private Sub mnuFibonacciRetracements_Click(sender As Object, e As EventArgs) Handles mnuFibonacciRetracements.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.FibonacciRetracements, CStr(Now))
    End Sub

    Private Sub mnuFibonacciTimeZones_Click(sender As Object, e As EventArgs) Handles mnuFibonacciTimeZones.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.FibonacciTimeZones, CStr(Now))
    End Sub

    Private Sub mnuTironeLevels_Click(sender As Object, e As EventArgs) Handles mnuTironeLevels.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.TironeLevels, CStr(Now))
    End Sub

    Private Sub mnuQuadrantLines_Click(sender As Object, e As EventArgs) Handles mnuQuadrantLines.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.QuadrantLines, CStr(Now))
    End Sub

    Private Sub mnuRaffRegression_Click(sender As Object, e As EventArgs) Handles mnuRaffRegression.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.RaffRegression, CStr(Now))
    End Sub

    Private Sub mnuErrorChannels_Click(sender As Object, e As EventArgs) Handles mnuErrorChannels.Click
        StockChartX1.DrawLineStudy(STOCKCHARTXLib.StudyType.ErrorChannels, CStr(Now))
    End Sub


    ''' <summary>
    ''' Reads the price file into Data and returns True. On any error, including a field that is not
    ''' a number or a date GetJDate cannot parse, it closes the file and returns False. Data then
    ''' keeps the records read so far plus one empty element.
    ''' </summary>
    Private Function LoadData(ByRef FileName As String) As Boolean
        Dim FileNumber As Integer

        ' FreeFile returns a file number that is not in use, so this file does not clash with
        ' others that are open.
        FileNumber = FreeFile()
        On Error GoTo L0
        ' Each record is six comma-separated fields read in order: date, open, high, low, close
        ' and volume.
        FileOpen(FileNumber, FileName, OpenMode.Input)

        ' Any earlier contents are dropped. Data starts with one empty element, which the first
        ' record fills.
        ReDim Data(0)

        Dim Date1 As String
        Dim OpenPrice As Double
        Dim HighPrice As Double
        Dim LowPrice As Double
        Dim ClosePrice As Double
        Dim Volume As Double

        ' EOF is checked only before the date field, so the file must hold complete six-field
        ' records. A short last record makes a later Input fail, and the function returns False.
        While EOF(FileNumber) = False
            'Load Dates And Prices
            Input(FileNumber, Date1)
            Input(FileNumber, OpenPrice)
            Input(FileNumber, HighPrice)
            Input(FileNumber, LowPrice)
            Input(FileNumber, ClosePrice)
            Input(FileNumber, Volume)

            ' UBound(Data) is always the index of the element being filled, because the array
            ' grows by one only after a record is complete.
            Data(UBound(Data)).jDate = GetJDate(Date1)
            Data(UBound(Data)).OpenPrice = OpenPrice
            Data(UBound(Data)).HighPrice = HighPrice
            Data(UBound(Data)).LowPrice = LowPrice
            Data(UBound(Data)).ClosePrice = ClosePrice
            ' Volume is stored in millions to match the "M" postfix set below. For example,
            ' 25,000,000 is stored as 25.
            Data(UBound(Data)).Volume = Volume / 1000000.0#
            ' The array grows after every record. When the loop ends, Data therefore always has
            ' one more element than there are records, and that last element is left at zero.
            ReDim Preserve Data(UBound(Data) + 1)
        End While

        'Use "M" for millions
        StockChartX1.VolumePostfixLetter = "M"

        FileClose(FileNumber)
        ' Reached only when every record was read without error.
        LoadData = True


        Exit Function
L0:
        FileClose(FileNumber)
        ' mnuReload_Click checks this False result and reports the file path to the user.
        LoadData = False
    End Function

    ''' <summary>
    ''' Builds the chart for one symbol from Data: a price panel with four candle series, a volume
    ''' panel, the first half of the records, then the display settings. The series are named Symbol
    ''' plus .open, .high, .low, .close and .volume. Other handlers refer to them as msft.*, so they
    ''' rely on this being called with "msft", as mnuReload_Click does.
    ''' </summary>
    Private Sub LoadChart(ByRef Symbol As String)
        StockChartX1.Symbol = Symbol

        ' MSFT's open-high-low-close prices and volume
        Dim MainPanel As Short
        ' AddChartPanel returns the new panel's index, and the four price series below are placed
        ' in that panel.
        MainPanel = StockChartX1.AddChartPanel()
        ' All four price series share MainPanel. Together they form the candles.
        StockChartX1.AddSeries(Symbol & ".open", STOCKCHARTXLib.SeriesType.CandleSeries, MainPanel)
        StockChartX1.AddSeries(Symbol & ".high", STOCKCHARTXLib.SeriesType.CandleSeries, MainPanel)
        StockChartX1.AddSeries(Symbol & ".low", STOCKCHARTXLib.SeriesType.CandleSeries, MainPanel)
        StockChartX1.AddSeries(Symbol & ".close", STOCKCHARTXLib.SeriesType.CandleSeries, MainPanel)
        ' ToOle converts the .NET color to the OLE color value the control expects.
        StockChartX1.set_SeriesColor(Symbol & ".close", System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Lime))

        Dim Panel1 As Short
        ' A second panel, added after the price panel, shows volume as a histogram.
        Panel1 = StockChartX1.AddChartPanel()
        StockChartX1.AddSeries(Symbol & ".volume", STOCKCHARTXLib.SeriesType.HistogramSeries, Panel1)
        StockChartX1.set_SeriesColor(Symbol & ".volume", System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue))
        StockChartX1.set_SeriesWeight(Symbol & ".volume", 3)

        ' Sets the top Y of panel 1 to 80% of the control's height. For example, a height of 500
        ' gives 400.
        StockChartX1.set_PanelY1(1, CInt(StockChartX1.Height * 0.8))

        ' r is a Short, so the loop bound UBound(Data) \ 2 must stay below 32,767.
        Dim r As Short
        ' Only the first half of Data is appended. With UBound(Data) = 100, records 0 through 50
        ' are added. The bound is an integer division, so an odd UBound rounds down.
        For r = 0 To UBound(Data) \ 2
            ' Each record goes to all five series with the same Julian date, so the series stay
            ' the same length.
            StockChartX1.AppendValue(Symbol & ".open", Data(r).jDate, Data(r).OpenPrice)
            StockChartX1.AppendValue(Symbol & ".high", Data(r).jDate, Data(r).HighPrice)
            StockChartX1.AppendValue(Symbol & ".low", Data(r).jDate, Data(r).LowPrice)
            StockChartX1.AppendValue(Symbol & ".close", Data(r).jDate, Data(r).ClosePrice)
            StockChartX1.AppendValue(Symbol & ".volume", Data(r).jDate, Data(r).Volume)
        Next

        ' This is the index of the first record that was not appended. With UBound(Data) = 100, it
        ' is 100 / 2 + 1 = 51.
        currentBar = UBound(Data) \ 2 + 1

        ' Set "3-D" style
        StockChartX1.ThreeDStyle = True
        ' UpColor and DownColor take .NET colors directly, while set_SeriesColor above needs the
        ' ToOle conversion.
        StockChartX1.UpColor = System.Drawing.Color.Lime
        StockChartX1.DownColor = System.Drawing.Color.Red

        StockChartX1.DisplayTitles = True

        ' One CtlUpdate redraws the chart after all series, data and style settings are in place.
        StockChartX1.CtlUpdate()
    End Sub

    ''' <summary>
    ''' Adds a custom indicator in a new panel, gives it four dialog properties and fixed values,
    ''' then redraws. Only the second one added, named "Custom indicator 2", is refreshed by
    ''' StockChartX1_CustomIndicatorNeedData.
    ''' </summary>
    Private Sub mnuCustomIndicator_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCustomIndicator.Click

        On Error GoTo L0
        'Add Custom Indicator Example Panel 1
        Dim Panel4 As Long
        Panel4 = StockChartX1.AddChartPanel()

        Dim ind As Long
        ' The type number 62 is used both to count the existing indicators of this type and to add
        ' the new one, so the numbering counts only this type.
        ind = 62
        Dim IndicatorName As String
        IndicatorName = "Custom indicator"
        Dim SeriesNumber As Long
        ' One more than the number of indicators of this type already present. This number makes
        ' each name distinct. For example, one existing indicator gives "Custom indicator 2", and
        ' the first one keeps the bare name.
        SeriesNumber = StockChartX1.GetIndicatorCountByType(ind) + 1
        If SeriesNumber > 1 Then IndicatorName = IndicatorName & " " & SeriesNumber

        ' Add "serverless" custom indicator to panel4
        StockChartX1.AddIndicatorSeries(ind, IndicatorName, Panel4, True)

        ' Add custom indicator custom properties
        StockChartX1.AddCustomIndDlgIndPropInt(IndicatorName, STOCKCHARTXLib.ParamType.DlgInt, 10)
        ' The properties are added in this order: integer, select, text and up-down. Each call
        ' names the indicator, so all four attach to the one just added.
        StockChartX1.AddCustomIndDlgIndPropInt(IndicatorName, STOCKCHARTXLib.ParamType.DlgSelect, 12)
        StockChartX1.AddCustomIndDlgIndPropStr(IndicatorName, STOCKCHARTXLib.ParamType.DlgText, "")
        StockChartX1.AddCustomIndDlgIndPropDbl(IndicatorName, STOCKCHARTXLib.ParamType.DlgUpdown, 16.0#)

        ' Init custom indicator data. This data never recalculates in our case
        ' because array size is not changed. The SetCustomIndicatorData() will also force pannel update.
        Dim ind_data() As Double
        ' This gives 14 elements, indices 0 to 13. Indices 6 and 12 are never assigned and stay 0.
        ReDim Preserve ind_data(13)
        ind_data(0) = 3.5#
        ind_data(1) = 78.98#
        ind_data(2) = 23.97#
        ind_data(3) = 98.54#
        ind_data(4) = 56.87#
        ind_data(5) = 1.4#
        ind_data(7) = 8.9#
        ind_data(8) = 9.32#
        ind_data(9) = 34.87#
        ind_data(10) = 21.8#
        ind_data(11) = -4.78#
        ind_data(13) = 45.12#

        ' Set custom data
        StockChartX1.SetCustomIndicatorData(IndicatorName, ind_data, False)

        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        ' Errors from this menu use an Information box titled only "Error:", not the Exclamation
        ' box with the error number that other handlers show.
        MsgBox(Err.Description, MsgBoxStyle.Information, "Error:")
    End Sub

    ''' <summary>
    ''' The control raises this event when a custom indicator needs values. Only "Custom indicator
    ''' 2" is answered here. Under Option Compare Text, the name test ignores case.
    ''' </summary>
    Private Sub StockChartX1_CustomIndicatorNeedData(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_CustomIndicatorNeedDataEvent) Handles StockChartX1.CustomIndicatorNeedData
        Dim v_data() As Double
        ' Process only our custom indicator
        If e.indicatorName = "Custom indicator 2" Then
            ' Here we just generate new random data. Note that array size was changed.
            ' Data recalculation will be performed during SetCustomIndicatorData() and panel update.
            Dim t As Integer
            ReDim Preserve v_data(13)

            ' Randomize seeds Rnd from the system timer, so each request produces different
            ' values.
            Randomize()

            ' If get_IndPropInt raises an error, that element's assignment is skipped and the
            ' element stays 0.
            On Error Resume Next
            For t = 0 To 13
                ' Rnd returns at least 0 and less than 1, so each element lies between 0 and the
                ' property value. For example, a property of 10 and an Rnd of 0.25 give 2.5.
                v_data(t) = Rnd() * StockChartX1.get_IndPropInt("Custom Indicator 2", 2)
            Next t

            ' Passing True here asks for recalculation. Passing False in mnuCustomIndicator_Click
            ' does not.
            StockChartX1.SetCustomIndicatorData(e.indicatorName, v_data, True)
        End If
    End Sub

    ''' <summary>
    ''' Under Option Compare Text the name check ignores case, so a rectangle named "test z-order
    ''' back" also matches.
    ''' </summary>
    Private Sub StockChartX1_UserDrawingComplete(ByVal sender As Object, ByVal e As AxSTOCKCHARTXLib._DStockChartXEvents_UserDrawingCompleteEvent) Handles StockChartX1.UserDrawingComplete
        Dim Name As String
        Name = "Test z-Order Back"

        ' Both the study type and the exact name must match. A rectangle drawn from
        ' mnuRectangle_Click gets a time-based name and is not affected.
        If e.studyType = STOCKCHARTXLib.StudyType.Rectangle And e.name = Name Then
            ' Both calls find the rectangle by its name together with the LineStudy object type.
            StockChartX1.set_ObjectFillStyle(Name, STOCKCHARTXLib.ObjectType.LineStudy, STOCKCHARTXLib.FillStyle.Solid)
            StockChartX1.set_ObjectZOrder(Name, STOCKCHARTXLib.ObjectType.LineStudy, STOCKCHARTXLib.ZOrder.Back)
        End If
    End Sub

    ''' <summary>
    ''' Parses a date string and converts it to the control's Julian date, keeping the time of day.
    ''' DateTime.Parse follows the current culture. For example, "03/04/2001" is 4 March under a US
    ''' setting and 3 April under many others.
    ''' </summary>
    Public Function GetJDate(ByVal szDate As String) As Double
        Dim dtTime As DateTime
        Dim nHour As Short
        Dim nMin As Short
        Dim nSec As Short

        On Error GoTo L0

        dtTime = DateTime.Parse(szDate)

        nHour = dtTime.Hour
        nMin = dtTime.Minute
        nSec = dtTime.Second
        ' A date-only string parses to midnight. Hour 0 is passed on as 12, so those dates become
        ' noon.
        If (nHour = 0) Then nHour = 12

        ' For example, "2001-03-15" gives 2001, 3, 15 with hour 12, while "2001-03-15 09:30:00"
        ' gives hour 9 and minute 30.
        Return StockChartX1.ToJulianDate(dtTime.Year, dtTime.Month, dtTime.Day, nHour, nMin, nSec)

' If parsing or conversion fails, control reaches here and the error is raised again to the caller.
' The compiler cannot see that, which is why BC42105 is disabled for this file.
L0:
        ' The error is written to the debug output and then raised again with the same number and
        ' description. LoadData's handler catches it and returns False.
        Debug.WriteLine("GetJDate Error: " & Err.Description)
        Err.Raise(Err.Number, , Err.Description)
    End Function

    Private Sub LogEvent(ByRef Description As String)
        ' Entries are trimmed from the bottom, so the oldest go first. The list holds at most 21
        ' entries after the insert, with the newest at the top.
        Do While lstEvents.Items.Count > 20
            lstEvents.Items.RemoveAt(lstEvents.Items.Count - 1)
        Loop
        lstEvents.Items.Insert(0, Description)
    End Sub


    ''' <summary>
    ''' Shows a modal open dialog and returns the chosen path, or an empty string when the user
    ''' cancels. Filter uses the "description|pattern" form. Without a filter, the dialog lists .scf
    ''' chart files.
    ''' </summary>
    Function OpenLoadDialog(Optional ByVal Filter As String = "") As String
        Dim Dlg As New OpenFileDialog
        With Dlg
            If Filter <> "" Then
                .Filter = Filter
            Else
                .Filter = "Stock Chart Files|*.scf"
            End If

            .Title = "Open"
            ' With CheckFileExists set, the dialog itself refuses a name that does not exist.
            ' Callers therefore get an existing file or an empty string.
            .CheckFileExists = True
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The dialog result is not checked. A cancelled dialog leaves FileName empty, and the
            ' callers skip an empty name.
            .ShowDialog()
            ' FileName is read after Dispose.
            .Dispose()
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Works like OpenLoadDialog, but for saving. mnuSaveBitmap_Click passes a bitmap filter in
    ''' place of the .scf default.
    ''' </summary>
    Function OpenSaveDialog(Optional ByVal Filter As String = "") As String
        Dim Dlg As New SaveFileDialog

        With Dlg
            If Filter <> "" Then
                .Filter = Filter
            Else
                .Filter = "Stock Chart Files|*.scf"
            End If

            .Title = "Save"

            ' False lets the user type the name of a new file.
            .CheckFileExists = False
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The dialog result is not checked. A cancelled dialog leaves FileName empty, and the
            ' callers skip an empty name.
            .ShowDialog()
            .Dispose()
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Returns the color picked in a modal ColorDialog. The dialog result is not checked, so on
    ''' Cancel the function returns the dialog's starting color, black for a new ColorDialog, and
    ''' the calling handler applies it.
    ''' </summary>
    Function GetColor() As System.Drawing.Color
        Dim ColorDlg As New System.Windows.Forms.ColorDialog()
        ColorDlg.ShowDialog()
        ColorDlg.Dispose()
        GetColor = ColorDlg.Color
    End Function

    ''' <summary>
    ''' Loads the data and builds the chart first, then asks the control to enumerate indicators and
    ''' price styles. The EnumIndicator and EnumPriceStyle handlers above fill the two combo boxes.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        mnuReload_Click(eventSender, eventArgs)
        StockChartX1.EnumIndicators()
        StockChartX1.EnumPriceStyles()
    End Sub

    Public Sub mnuReload_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReload.Popup
        mnuReload_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuReload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReload.Click
        ' ClearAll runs first so panels and series from an earlier load do not remain beside the
        ' new ones LoadChart adds.
        StockChartX1.ClearAll()
        ' If LoadData fails, the message shows the full path, LoadChart is skipped and the chart
        ' stays empty.
        If Not LoadData(Environment.CurrentDirectory & "\msft.txt") Then
            MsgBox("Could not load " & Environment.CurrentDirectory & "\msft.txt", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        LoadChart("msft")
    End Sub

    Public Sub mnuPrint_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Popup
        mnuPrint_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
        StockChartX1.PrintChart()
    End Sub

    Public Sub mnuSaveBitmap_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveBitmap.Popup
        mnuSaveBitmap_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSaveBitmap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveBitmap.Click
        On Error GoTo L0
        ' A bitmap filter is passed, so the save dialog lists .bmp files instead of chart files.
        Dim FileName As String = OpenSaveDialog("Bitmap Files|*.bmp")
        If FileName <> "" Then StockChartX1.SaveChartBitmap(FileName)
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Public Sub mnuAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Popup
        mnuAbout_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        ' The about box is modal and owned by this form.
        Dim About As New frmHelp
        About.ShowDialog(Me)
    End Sub

    Public Sub mnuContents_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuContents.Popup
        mnuContents_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuContents.Click
        ' Opens the same TA.chm from the working directory that cmdHelp_Click passes to ShowHelp.
        HtmlHelp(Me.Handle.ToInt32(), Environment.CurrentDirectory & "\TA.chm", 0, 0)
    End Sub

    ''' <summary>
    ''' Flips a menu item's check mark and returns the new state.
    ''' </summary>
    Private Function Toggle(ByVal Item As System.Windows.Forms.MenuItem) As Boolean
        Item.Checked = Not Item.Checked
        Return Item.Checked
    End Function

    Public Sub mnuScale_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScale.Popup
        mnuScale_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScale.Click
        ' GetIndex gives the sender's position in the mnuScale menu array. The two items act as
        ' radio choices, and the checked one follows that index.
        Dim Index As Short = mnuScale.GetIndex(eventSender)
        _mnuScale_0.Checked = (Index = 0)
        _mnuScale_1.Checked = (Index = 1)
        ' 0 is semi-log, 1 linear.
        StockChartX1.ScaleType = Index
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuAlign_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAlign.Popup
        mnuAlign_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuAlign_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAlign.Click
        Dim Index As Short = mnuAlign.GetIndex(eventSender)
        _mnuAlign_0.Checked = (Index = 0)
        _mnuAlign_1.Checked = (Index = 1)
        ' 0 is right, 1 left.
        StockChartX1.ScaleAlignment = Index
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuGrid_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGrid.Popup
        mnuGrid_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuGrid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGrid.Click
        ' Index 0 toggles the X grid and any other index toggles the Y grid. Each item's check
        ' mark holds the on or off state sent to the control.
        If mnuGrid.GetIndex(eventSender) = 0 Then
            StockChartX1.XGrid = Toggle(_mnuGrid_0)
        Else
            StockChartX1.YGrid = Toggle(_mnuGrid_1)
        End If
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuScaleDecimals_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScaleDecimals.Popup
        mnuScaleDecimals_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' InputBox returns an empty string on Cancel and when the box is cleared, and both leave the
    ''' setting unchanged. CInt rounds to the nearest integer with ties to even, so "2.5" gives 2
    ''' and "3.7" gives 4. Text that is not a number raises an error that L0 reports.
    ''' </summary>
    Public Sub mnuScaleDecimals_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScaleDecimals.Click
        On Error GoTo L0
        Dim Value As String
        Value = InputBox("Number of decimals on the scale", "Scale Decimals", CStr(StockChartX1.ScalePrecision))
        If Value = "" Then Exit Sub
        StockChartX1.ScalePrecision = CInt(Value)
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuRightDrawingSpace_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRightDrawingSpace.Popup
        mnuRightDrawingSpace_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Uses the same prompt, cancel and CInt steps as mnuScaleDecimals_Click, for the number of
    ''' empty records kept to the right of the last bar.
    ''' </summary>
    Public Sub mnuRightDrawingSpace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRightDrawingSpace.Click
        On Error GoTo L0
        Dim Value As String
        Value = InputBox("Records of space on the right", "Right Drawing Space", CStr(StockChartX1.RightDrawingSpace))
        If Value = "" Then Exit Sub
        StockChartX1.RightDrawingSpace = CInt(Value)
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuRealtime_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRealtime.Popup
        mnuRealtime_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuRealtime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRealtime.Click
        ' When checked, RealTimeXLabels is non-zero, so StockChartX1_PaintEvent draws the
        ' last-tick label on the msft.close panel.
        StockChartX1.RealTimeXLabels = Toggle(mnuRealtime)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuRecordLabels_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRecordLabels.Popup
        mnuRecordLabels_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuRecordLabels_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRecordLabels.Click
        ' Like the other Toggle handlers, this passes the new check state straight to the control
        ' property, so the mark and the chart stay in step.
        StockChartX1.ShowRecordsForXLabels = Toggle(mnuRecordLabels)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuSeperators_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeperators.Popup
        mnuSeperators_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSeperators_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeperators.Click
        StockChartX1.PanelSeparators = Toggle(mnuSeperators)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuSeperatorBorders_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeperatorBorders.Popup
        mnuSeperatorBorders_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSeperatorBorders_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeperatorBorders.Click
        StockChartX1.PanelBorders = Toggle(mnuSeperatorBorders)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuTitles_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTitles.Popup
        mnuTitles_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuTitles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTitles.Click
        StockChartX1.DisplayTitles = Toggle(mnuTitles)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuLeftClickValuePanel_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLeftClickValuePanel.Popup
        mnuLeftClickValuePanel_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuLeftClickValuePanel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLeftClickValuePanel.Click
        StockChartX1.ValuePanel = Toggle(mnuLeftClickValuePanel)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuSetYScale_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetYScale.Popup
        mnuSetYScale_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' The defaults are the highest msft.high and the lowest msft.low. Cancelling either box leaves
    ''' the scale unchanged. CDbl follows the current culture, so the decimal separator typed must
    ''' match it.
    ''' </summary>
    Public Sub mnuSetYScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetYScale.Click
        On Error GoTo L0
        Dim Max, Min As String
        Max = InputBox("Highest value of the price scale", "Set Y Scale", CStr(StockChartX1.GetMaxValue("msft.high")))
        If Max = "" Then Exit Sub
        Min = InputBox("Lowest value of the price scale", "Set Y Scale", CStr(StockChartX1.GetMinValue("msft.low")))
        If Min = "" Then Exit Sub
        ' The scale is set on the panel that holds msft.close, with the maximum passed before the
        ' minimum.
        StockChartX1.SetYScale(StockChartX1.GetPanelBySeriesName("msft.close"), CDbl(Max), CDbl(Min))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuResetYScale_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetYScale.Popup
        mnuResetYScale_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuResetYScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetYScale.Click
        On Error GoTo L0
        ' Acts on the same panel that mnuSetYScale_Click changes.
        StockChartX1.ResetYScale(StockChartX1.GetPanelBySeriesName("msft.close"))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuCrosshairs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCrosshairs.Popup
        mnuCrosshairs_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuCrosshairs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCrosshairs.Click
        StockChartX1.CrossHairs = Toggle(mnuCrosshairs)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuAddHorizontalLine_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddHorizontalLine.Popup
        mnuAddHorizontalLine_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuAddHorizontalLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddHorizontalLine.Click
        On Error GoTo L0
        Dim Price As String
        ' The default is the close of the last visible record, the same value
        ' StockChartX1_PaintEvent uses for its label.
        Price = InputBox("Price of the line", "Add Horizontal Line", CStr(StockChartX1.GetValue("msft.close", StockChartX1.LastVisibleRecord)))
        If Price = "" Then Exit Sub
        ' A non-numeric price makes CDbl raise an error, which L0 reports before any line is
        ' added.
        StockChartX1.AddHorizontalLine(StockChartX1.GetPanelBySeriesName("msft.close"), CDbl(Price))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuAddText_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddText.Popup
        mnuAddText_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuAddText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddText.Click
        Dim Text As String
        Text = InputBox("Text to place on the chart with the mouse", "Add Text Object")
        ' Cancel or an empty entry adds nothing.
        If Text = "" Then Exit Sub
        StockChartX1.AddUserText(Text)
    End Sub

    Public Sub mnuForeColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuForeColor.Popup
        mnuForeColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuForeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuForeColor.Click
        ' The control's color properties take .NET colors directly. Only the series and bar color
        ' setters below need ToOle.
        StockChartX1.ForeColor = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuBackColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBackColor.Popup
        mnuBackColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuBackColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBackColor.Click
        StockChartX1.BackColor = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuGridColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGridColor.Popup
        mnuGridColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuGridColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGridColor.Click
        StockChartX1.GridColor = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuUpColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpColor.Popup
        mnuUpColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuUpColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpColor.Click
        StockChartX1.UpColor = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuDownColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDownColor.Popup
        mnuDownColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuDownColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDownColor.Click
        StockChartX1.DownColor = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuSeriesColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeriesColor.Popup
        mnuSeriesColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSeriesColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeriesColor.Click
        On Error GoTo L0
        ' ToOle refers to ColorTranslator.ToOle through the Imports at the top of the file.
        StockChartX1.set_SeriesColor("msft.close", ToOle(GetColor()))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuBarColor_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarColor.Popup
        mnuBarColor_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuBarColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarColor.Click
        On Error GoTo L0
        ' The bar under the mouse.
        StockChartX1.set_BarColor(m_record, "msft.close", ToOle(GetColor()))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub MenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem1.Click
        ' Sets the top color of the gradient. mnuGradientBottom_Click sets the bottom color.
        StockChartX1.GradientTop = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuGradientBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGradientBottom.Click
        StockChartX1.GradientBottom = GetColor()
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuGradientValueView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGradientValueView.Click
        StockChartX1.GradientValueView = Toggle(mnuGradientValueView)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuSeriesUpDownColors_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSeriesUpDownColors.Click
        On Error GoTo L0
        ' Two color dialogs open one after the other: the first sets the up color, the second the
        ' down color. An error from the first call skips the second.
        StockChartX1.set_SeriesUpColor("msft.close", ToOle(GetColor()))
        StockChartX1.set_SeriesDownColor("msft.close", ToOle(GetColor()))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuWickWidth_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWickWidth.Popup
        mnuWickWidth_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuWickWidth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWickWidth.Click
        On Error GoTo L0
        Dim Value As String
        Value = InputBox("Width of the candle wicks", "Candle Wick Width", CStr(StockChartX1.WickWidth))
        If Value = "" Then Exit Sub
        ' CInt rounds the entry in the same way as in mnuScaleDecimals_Click.
        StockChartX1.WickWidth = CInt(Value)
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuThreeD_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuThreeD.Popup
        mnuThreeD_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuThreeD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuThreeD.Click
        StockChartX1.ThreeDStyle = Toggle(mnuThreeD)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuBarStyle_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarStyle.Popup
        mnuBarStyle_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuBarStyle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarStyle.Click
        ' Index 0 switches the price series to PriceSeries bars, and any other index switches them
        ' to candles.
        Dim Index As Short = mnuBarStyle.GetIndex(eventSender)
        _mnuBarStyle_0.Checked = (Index = 0)
        _mnuBarStyle_1.Checked = (Index = 1)
        Dim Style As STOCKCHARTXLib.SeriesType = STOCKCHARTXLib.SeriesType.CandleSeries
        If Index = 0 Then Style = STOCKCHARTXLib.SeriesType.PriceSeries
        ' All four price series are changed together so they keep the same type.
        For Each Part As String In New String() {".open", ".high", ".low", ".close"}
            StockChartX1.set_SeriesType("msft" & Part, Style)
        Next
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuWideCandles_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWideCandles.Popup
        mnuWideCandles_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuWideCandles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWideCandles.Click
        StockChartX1.WideCandles = Toggle(mnuWideCandles)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuDarvasBoxes_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDarvasBoxes.Popup
        mnuDarvasBoxes_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuDarvasBoxes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDarvasBoxes.Click
        StockChartX1.DarvasBoxes = Toggle(mnuDarvasBoxes)
        StockChartX1.CtlUpdate()
    End Sub

    Public Sub mnuGetMax_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetMax.Popup
        mnuGetMax_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuGetMax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetMax.Click
        On Error GoTo L0
        MsgBox("Highest high: " & CStr(StockChartX1.GetMaxValue("msft.high")), MsgBoxStyle.Information, "Get Max Value")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuGetMin_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetMin.Popup
        mnuGetMin_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuGetMin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetMin.Click
        On Error GoTo L0
        MsgBox("Lowest low: " & CStr(StockChartX1.GetMinValue("msft.low")), MsgBoxStyle.Information, "Get Min Value")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuGetSeriesValue_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetSeriesValue.Popup
        mnuGetSeriesValue_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuGetSeriesValue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGetSeriesValue.Click
        On Error GoTo L0
        ' The record last under the mouse.
        MsgBox("msft.close at record " & CStr(m_record) & ": " & CStr(StockChartX1.GetValue("msft.close", m_record)), MsgBoxStyle.Information, "Get Series Value")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuSetValue_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetValue.Popup
        mnuSetValue_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSetValue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetValue.Click
        On Error GoTo L0
        Dim Value As String
        ' The current value is shown as the default. An entry that is not a number makes CDbl
        ' raise an error, which L0 reports with the value unchanged.
        Value = InputBox("New value of msft.close at record " & CStr(m_record), "Set Series Value", CStr(StockChartX1.GetValue("msft.close", m_record)))
        If Value = "" Then Exit Sub
        StockChartX1.SetValue("msft.close", m_record, CDbl(Value))
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Public Sub mnuIndicatorValue_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuIndicatorValue.Popup
        mnuIndicatorValue_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuIndicatorValue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuIndicatorValue.Click
        On Error GoTo L0
        Dim Name As String
        Name = InputBox("Name of the indicator", "Get Indicator Value")
        If Name = "" Then Exit Sub
        ' The typed name is passed to GetValue as a series name, so it must match the name the
        ' indicator was added with, for example "Custom indicator 2".
        MsgBox(Name & " at record " & CStr(m_record) & ": " & CStr(StockChartX1.GetValue(Name, m_record)), MsgBoxStyle.Information, "Get Indicator Value")
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    Private Sub cmdLeft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLeft.Click
        StockChartX1.ScrollLeft(1)
    End Sub

    Private Sub cmdRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRight.Click
        StockChartX1.ScrollRight(1)
    End Sub

    Private Sub cmdZoomIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdZoomIn.Click
        ' Each click passes the same fixed amount, 5, so repeated clicks keep zooming further in.
        StockChartX1.ZoomIn(5)
    End Sub

    Private Sub cmdZoomOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdZoomOut.Click
        StockChartX1.ZoomOut(5)
    End Sub

    Private Sub cmdUserZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserZoom.Click
        ' The user drags the range to show.
        StockChartX1.ZoomUserDefined()
    End Sub

    Private Sub cmdUnZoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUnZoom.Click
        StockChartX1.ResetZoom()
    End Sub

    ''' <summary>
    ''' Appends the next stored bar to all five series, one record per click. For example, with 100
    ''' records, UBound(Data) is 100. LoadChart has shown records 0 to 50 and set currentBar to 51.
    ''' Clicks then add records 51 to 99, and the 50th click shows the message.
    ''' </summary>
    Private Sub cmdAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddNew.Click
        On Error GoTo L0
        ' The last element of Data is the empty one that LoadData leaves after the records.
        If currentBar >= UBound(Data) Then
            MsgBox("There is no more data.", MsgBoxStyle.Information, "Add New Bar")
            Exit Sub
        End If
        StockChartX1.AppendValue("msft.open", Data(currentBar).jDate, Data(currentBar).OpenPrice)
        StockChartX1.AppendValue("msft.high", Data(currentBar).jDate, Data(currentBar).HighPrice)
        StockChartX1.AppendValue("msft.low", Data(currentBar).jDate, Data(currentBar).LowPrice)
        StockChartX1.AppendValue("msft.close", Data(currentBar).jDate, Data(currentBar).ClosePrice)
        StockChartX1.AppendValue("msft.volume", Data(currentBar).jDate, Data(currentBar).Volume)
        ' currentBar advances only after all five appends succeed. After an error, the next click
        ' tries the same bar again.
        currentBar = currentBar + 1
        StockChartX1.CtlUpdate()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error: " & CStr(Err.Number))
    End Sub

    ''' <summary>
    ''' Adds the selected indicator in a new panel. SelectedIndex is passed as the indicator type,
    ''' which relies on cboIndicators keeping the order StockChartX1_EnumIndicator added the names
    ''' in.
    ''' </summary>
    Private Sub cmdIndicator_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIndicator.Click
        If cboIndicators.SelectedIndex = -1 Then
            MsgBox("Select an indicator first.", MsgBoxStyle.Information, "Add Indicator")
            Exit Sub
        End If
        ' Numbered like the custom indicator: the first keeps the bare name.
        Dim Name As String = cboIndicators.Text
        ' For example, if one indicator of that type already exists, the count is 1 and the new
        ' name becomes the combo text plus " 2".
        Dim SeriesNumber As Integer = StockChartX1.GetIndicatorCountByType(cboIndicators.SelectedIndex) + 1
        If SeriesNumber > 1 Then Name = Name & " " & SeriesNumber
        ' AddChartPanel is called inline, so each added indicator gets its own new panel.
        StockChartX1.AddIndicatorSeries(cboIndicators.SelectedIndex, Name, StockChartX1.AddChartPanel(), True)
        StockChartX1.CtlUpdate()
    End Sub

End Class
#Enable Warning BC42105 'Function doesn't return a value on all code paths
