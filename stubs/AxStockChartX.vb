' Stand-in for AxSTOCKCHARTXLib.AxStockChartX, the .NET wrapper of the ActiveX chart control, which
' cannot be had here (there is no COM). It keeps the chart's records, panels, series and objects for
' real and answers from them, raises its events when the real control would, and draws plainly. It
' is not a full renderer or analysis library: display settings that it does not draw are only kept.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml.Serialization
Imports STOCKCHARTXLib

Namespace Global.AxSTOCKCHARTXLib
    ' The chart as SaveFile writes it and LoadFile reads it.
    Public Class ChartModel
        Public Symbol As String
        Public PanelsMade As Integer
        Public Records As New List(Of Double) ' Julian dates
        Public Panels As New List(Of ChartPanel)
        Public Series As New List(Of ChartSeries)
        Public Objects As New List(Of ChartObject)
    End Class

    Public Class ChartPanel
        Public Name As String
        Public Top As Double ' a share of the control's height
        Public FixedMin As Double = Double.NaN, FixedMax As Double = Double.NaN
    End Class

    Public Class ChartItem
        Public Name As String
        Public Panel As Integer
    End Class

    Public Class ChartSeries
        Inherits ChartItem
        Public Type As SeriesType
        Public Color As Integer = Drawing.Color.Black.ToArgb()
        Public UpColor, DownColor As Integer
        Public Weight As Integer = 1
        Public Values As New List(Of Double)
        Public BarColors As New List(Of Integer)
        Public IndicatorType As Integer = -1
        Public Periods As Integer = 14
        Public Source As String
        Public Properties As New List(Of String)
        Public DataRecords As Integer ' the record count when custom data was last set
    End Class

    Public Class ChartObject
        Inherits ChartItem
        Public Kind As ObjectType
        Public Study As StudyType
        Public Symbol As SymbolType
        Public Record1, Record2 As Integer
        Public Value1, Value2 As Double
        Public Text, File As String
        Public Fill As FillStyle
        Public Back As Boolean
        <XmlIgnore> Public Image As Image
    End Class

    Public Class ChartEventArgs
        Inherits EventArgs
        Public name, indicatorName, priceStyleName As String
        Public x, y, record, panel As Integer
        Public objectType As ObjectType
        Public typeOfSeries As SeriesType
        Public studyType As StudyType
    End Class
    Public Class _DStockChartXEvents_DeleteSeriesEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_ItemDoubleClickEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_ItemLeftClickEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_ItemMouseMoveEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_ItemRightClickEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_SelectSeriesEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_MouseMoveEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_PaintEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_EnumIndicatorEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_EnumPriceStyleEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_EnumSeriesEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_CustomIndicatorNeedDataEvent : Inherits ChartEventArgs : End Class
    Public Class _DStockChartXEvents_UserDrawingCompleteEvent : Inherits ChartEventArgs : End Class

    ''' <summary>
    ''' Derives from Control, unlike an aximp-made wrapper, which derives from AxHost. Members here
    ''' work at once, whereas the wrapper throws InvalidActiveXStateException when a method is
    ''' called before its ActiveX control has been created.
    ''' </summary>
    Public Class AxStockChartX
        Inherits Control
        Implements ISupportInitialize

        Private Const CustomIndicator = 62, ScaleWidth = 50, Inset = 12
        Private Shared ReadOnly IndicatorNames As String() = {"Simple Moving Average", "Exponential Moving Average", "Momentum", "Relative Strength Index"}
        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(ChartModel))

        Private chart As New ChartModel
        Private pending As Action(Of Point, Point) ' a study, symbol, text or zoom waiting for the user's drag
        Private dragStart As Point?, dragEnd As Point
        Private valueBox As Point?
        Private lastTick As ChartSeries, lastTickValue As Double

        ''' <summary>
        ''' These events use EventHandler(Of T). An aximp-made wrapper instead declares a delegate
        ''' type for each event, such as _DStockChartXEvents_DeleteSeriesEventHandler, so handlers
        ''' are typed against those delegates there.
        ''' </summary>
        Public Event DeleteSeries As EventHandler(Of _DStockChartXEvents_DeleteSeriesEvent)
        Public Event ItemDoubleClick As EventHandler(Of _DStockChartXEvents_ItemDoubleClickEvent)
        Public Event ItemLeftClick As EventHandler(Of _DStockChartXEvents_ItemLeftClickEvent)
        Public Event ItemMouseMove As EventHandler(Of _DStockChartXEvents_ItemMouseMoveEvent)
        Public Event ItemRightClick As EventHandler(Of _DStockChartXEvents_ItemRightClickEvent)
        Public Event SelectSeries As EventHandler(Of _DStockChartXEvents_SelectSeriesEvent)
        Public Event MouseMoveEvent As EventHandler(Of _DStockChartXEvents_MouseMoveEvent)
        Public Event PaintEvent As EventHandler(Of _DStockChartXEvents_PaintEvent)
        Public Event EnumIndicator As EventHandler(Of _DStockChartXEvents_EnumIndicatorEvent)
        Public Event EnumPriceStyle As EventHandler(Of _DStockChartXEvents_EnumPriceStyleEvent)
        Public Event EnumSeriesEvent As EventHandler(Of _DStockChartXEvents_EnumSeriesEvent)
        Public Event CustomIndicatorNeedData As EventHandler(Of _DStockChartXEvents_CustomIndicatorNeedDataEvent)
        Public Event UserDrawingComplete As EventHandler(Of _DStockChartXEvents_UserDrawingCompleteEvent)
        Public Event Zoom As EventHandler
        Public Event Scroll As EventHandler
        Public Event ShowDialog As EventHandler
        Public Event ShowInfoPanel As EventHandler

        ' Settings. Those that the drawing below does not use are only kept.
        Public Property OcxState As AxHost.State
        Public Property VolumePostfixLetter As String
        Public Property ThreeDStyle As Boolean = True
        Public Property UpColor As Color = Color.Lime
        Public Property DownColor As Color = Color.Red
        Public Property GridColor As Color = Color.Silver
        Public Property GradientTop As Color = Color.White
        Public Property GradientBottom As Color = Color.LightSteelBlue
        Public Property GradientValueView As Boolean
        Public Property DisplayTitles As Boolean = True
        Public Property RealTimeXLabels As Boolean
        Public Property ShowRecordsForXLabels As Boolean
        Public Property PanelSeparators As Boolean
        Public Property PanelBorders As Boolean
        Public Property ValuePanel As Boolean = True
        Public Property CrossHairs As Boolean
        Public Property ScaleType As ScaleType = STOCKCHARTXLib.ScaleType.Linear
        Public Property ScaleAlignment As ScaleAlignment
        Public Property XGrid As Boolean
        Public Property YGrid As Boolean = True
        Public Property ScalePrecision As Integer = 2
        Public Property RightDrawingSpace As Integer
        Public Property WickWidth As Integer = 1
        Public Property WideCandles As Boolean
        Public Property DarvasBoxes As Boolean
        Public ReadOnly Property FirstVisibleRecord As Integer
        Public ReadOnly Property LastVisibleRecord As Integer = -1

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
            ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Both bodies are empty in this stub. AxHost's EndInit, by contrast, goes on to create the
        ''' ActiveX control once the wrapper has a parent.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Symbol As String
            Get
                Return chart.Symbol
            End Get
            Set(value As String)
                chart.Symbol = value
            End Set
        End Property

        ' ---- Data ----

        Public Sub ClearAll()
            chart = New ChartModel
            ShowAll()
        End Sub

        Public Function AddChartPanel() As Integer
            chart.PanelsMade += 1
            chart.Panels.Add(New ChartPanel With {.Name = "Panel " & chart.PanelsMade})
            For i = 0 To chart.Panels.Count - 1
                chart.Panels(i).Top = i / chart.Panels.Count
            Next
            Invalidate()
            Return chart.Panels.Count - 1
        End Function

        Public Sub set_PanelY1(panel As Integer, y As Integer)
            chart.Panels(panel).Top = y / Height
            Invalidate()
        End Sub

        Public Sub SetYScale(panel As Integer, max As Double, min As Double)
            chart.Panels(panel).FixedMax = max
            chart.Panels(panel).FixedMin = min
            Invalidate()
        End Sub

        Public Sub ResetYScale(panel As Integer)
            SetYScale(panel, Double.NaN, Double.NaN)
        End Sub

        Public Function GetPanelBySeriesName(name As String) As Integer
            Dim s = Lookup(name)
            Return If(s Is Nothing, -1, s.Panel)
        End Function

        Public Sub AddSeries(name As String, type As SeriesType, panel As Integer)
            chart.Series.Add(New ChartSeries With {.Name = name, .Type = type, .Panel = panel})
        End Sub

        Public Sub RemoveSeries(name As String)
            chart.Series.Remove(FindSeries(name))
            RaiseEvent DeleteSeries(Me, New _DStockChartXEvents_DeleteSeriesEvent With {.name = name})
            Invalidate()
        End Sub

        Public Sub EnumSeries()
            For Each s In chart.Series.ToArray()
                RaiseEvent EnumSeriesEvent(Me, New _DStockChartXEvents_EnumSeriesEvent With {.name = s.Name, .panel = s.Panel, .typeOfSeries = s.Type})
            Next
        End Sub

        Public Sub set_SeriesColor(name As String, oleColor As Integer)
            FindSeries(name).Color = ColorTranslator.FromOle(oleColor).ToArgb()
            Invalidate()
        End Sub

        Public Sub set_SeriesUpColor(name As String, oleColor As Integer)
            FindSeries(name).UpColor = ColorTranslator.FromOle(oleColor).ToArgb()
            Invalidate()
        End Sub

        Public Sub set_SeriesDownColor(name As String, oleColor As Integer)
            FindSeries(name).DownColor = ColorTranslator.FromOle(oleColor).ToArgb()
            Invalidate()
        End Sub

        Public Sub set_BarColor(record As Integer, name As String, oleColor As Integer)
            Dim s = FindSeries(name)
            CheckRecord(record)
            Pad(s.BarColors, record, 0)
            s.BarColors(record) = ColorTranslator.FromOle(oleColor).ToArgb()
            Invalidate()
        End Sub

        Public Sub set_SeriesWeight(name As String, weight As Integer)
            FindSeries(name).Weight = weight
            Invalidate()
        End Sub

        Public Sub set_SeriesType(name As String, type As SeriesType)
            FindSeries(name).Type = type
            Invalidate()
        End Sub

        ' A new date adds a record; a date already there gets the value.
        Public Sub AppendValue(name As String, jDate As Double, value As Double)
            FindSeries(name)
            Dim record = chart.Records.LastIndexOf(jDate)
            If record < 0 Then
                chart.Records.Add(jDate)
                record = chart.Records.Count - 1
                If LastVisibleRecord = record - 1 Then _LastVisibleRecord = record
            End If
            SetValue(name, record, value)
        End Sub

        Public Sub SetValue(name As String, record As Integer, value As Double)
            Dim s = FindSeries(name)
            CheckRecord(record)
            Pad(s.Values, record, Double.NaN)
            s.Values(record) = value
            Invalidate()
        End Sub

        Public Function GetValue(name As String, record As Integer) As Double
            Dim s = FindSeries(name)
            CheckRecord(record)
            Return If(record < s.Values.Count, s.Values(record), Double.NaN)
        End Function

        Public Function GetMaxValue(name As String) As Double
            Return FindSeries(name).Values.Where(Function(v) Not Double.IsNaN(v)).Max()
        End Function

        Public Function GetMinValue(name As String) As Double
            Return FindSeries(name).Values.Where(Function(v) Not Double.IsNaN(v)).Min()
        End Function

        ' The astronomical Julian date: 2000-01-01 12:00 is 2451545.
        Public Function ToJulianDate(year As Integer, month As Integer, day As Integer, hour As Integer, minute As Integer, second As Integer) As Double
            Dim a = (14 - month) \ 12, y = year + 4800 - a, m = month + 12 * a - 3
            Dim dayNumber = day + (153 * m + 2) \ 5 + 365 * y + y \ 4 - y \ 100 + y \ 400 - 32045
            Return dayNumber + (hour - 12) / 24 + minute / 1440 + second / 86400
        End Function

        Private Shared Function DateOf(jDate As Double) As Date
            Return New Date(2000, 1, 1, 12, 0, 0).AddDays(jDate - 2451545)
        End Function

        Private Function Lookup(name As String) As ChartSeries
            Return chart.Series.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function FindSeries(name As String) As ChartSeries
            Dim s = Lookup(name)
            If s Is Nothing Then Throw New ArgumentException("Series " & name & " does not exist.")
            Return s
        End Function

        Private Sub CheckRecord(record As Integer)
            If record < 0 OrElse record >= chart.Records.Count Then Throw New ArgumentOutOfRangeException("record", "Record " & record & " does not exist.")
        End Sub

        Private Shared Sub Pad(Of T)(list As List(Of T), index As Integer, filler As T)
            While list.Count <= index
                list.Add(filler)
            End While
        End Sub

        ' ---- Indicators ----

        Public Sub EnumIndicators()
            For Each indicator In IndicatorNames
                RaiseEvent EnumIndicator(Me, New _DStockChartXEvents_EnumIndicatorEvent With {.indicatorName = indicator})
            Next
        End Sub

        Public Sub EnumPriceStyles()
            For Each style In {"Standard", "Point and Figure", "Renko", "Kagi"}
                RaiseEvent EnumPriceStyle(Me, New _DStockChartXEvents_EnumPriceStyleEvent With {.priceStyleName = style})
            Next
        End Sub

        Public Function GetIndicatorCountByType(type As Integer) As Integer
            Return chart.Series.Where(Function(s) s.IndicatorType = type).Count()
        End Function

        ' A computed indicator takes the symbol's close; with userParams its periods are asked for.
        Public Sub AddIndicatorSeries(type As Integer, name As String, panel As Integer, userParams As Boolean)
            Dim s As New ChartSeries With {.Name = name, .Type = SeriesType.IndicatorSeries, .Panel = panel, .IndicatorType = type, .Source = Symbol & ".close", .Color = Color.Blue.ToArgb()}
            chart.Series.Add(s)
            If userParams AndAlso type < IndicatorNames.Length Then
                RaiseEvent ShowDialog(Me, EventArgs.Empty)
                Dim periods = Interaction.InputBox("Periods", IndicatorNames(type), CStr(s.Periods))
                If IsNumeric(periods) AndAlso CInt(periods) > 0 Then s.Periods = CInt(periods)
            End If
        End Sub

        Public Sub AddCustomIndDlgIndPropInt(name As String, type As ParamType, value As Integer)
            FindSeries(name).Properties.Add(CStr(value))
        End Sub

        Public Sub AddCustomIndDlgIndPropStr(name As String, type As ParamType, value As String)
            FindSeries(name).Properties.Add(value)
        End Sub

        Public Sub AddCustomIndDlgIndPropDbl(name As String, type As ParamType, value As Double)
            FindSeries(name).Properties.Add(CStr(value))
        End Sub

        ' The index counts from 1.
        Public Function get_IndPropInt(name As String, index As Integer) As Integer
            Return CInt(FindSeries(name).Properties(index - 1))
        End Function

        ' The data are the values of records 0 to n-1.
        Public Sub SetCustomIndicatorData(name As String, data As Double(), recalculate As Boolean)
            Dim s = FindSeries(name)
            s.Values = New List(Of Double)(data)
            s.DataRecords = chart.Records.Count
            Invalidate()
        End Sub

        ' Recomputes the indicators, and asks for the data of each custom indicator whose record
        ' count has changed since its data was set.
        Public Sub CtlUpdate()
            For Each s In chart.Series.ToArray()
                If s.IndicatorType = CustomIndicator Then
                    If s.DataRecords <> chart.Records.Count Then RaiseEvent CustomIndicatorNeedData(Me, New _DStockChartXEvents_CustomIndicatorNeedDataEvent With {.indicatorName = s.Name})
                ElseIf s.IndicatorType >= 0 AndAlso Lookup(s.Source) IsNot Nothing Then
                    Compute(s, Lookup(s.Source).Values)
                End If
            Next
            Invalidate()
        End Sub

        Private Sub Compute(s As ChartSeries, source As List(Of Double))
            Dim n = s.Periods, average = Double.NaN, gain = 0.0, loss = 0.0
            s.Values = New List(Of Double)
            For r = 0 To source.Count - 1
                Dim v = Double.NaN
                Select Case s.IndicatorType
                    Case 0 ' simple moving average
                        If r >= n - 1 Then v = source.GetRange(r - n + 1, n).Average()
                    Case 1 ' exponential moving average, started from the simple one
                        If r = n - 1 Then average = source.GetRange(0, n).Average()
                        If r >= n Then average += 2 / (n + 1) * (source(r) - average)
                        v = average
                    Case 2 ' momentum
                        If r >= n Then v = source(r) - source(r - n)
                    Case 3 ' relative strength index, with Wilder's smoothing
                        If r > 0 Then
                            Dim change = source(r) - source(r - 1)
                            Dim keep = If(r <= n, 1, (n - 1) / n), part = 1 / n
                            gain = gain * keep + Math.Max(change, 0) * part
                            loss = loss * keep + Math.Max(-change, 0) * part
                        End If
                        If r >= n Then v = If(loss = 0, 100, 100 - 100 / (1 + gain / loss))
                End Select
                s.Values.Add(v)
            Next
        End Sub

        ' ---- Objects ----

        Public Sub AddSymbolObject(panel As Integer, value As Double, record As Integer, type As SymbolType, name As String, toolTip As String)
            AddObject(New ChartObject With {.Kind = ObjectType.SymbolObject, .Panel = panel, .Value1 = value, .Record1 = record, .Symbol = type, .Name = name, .Text = toolTip})
        End Sub

        Public Sub AddSymbolObjectFromFile(panel As Integer, value As Double, record As Integer, fileName As String, name As String, toolTip As String)
            AddObject(New ChartObject With {.Kind = ObjectType.SymbolObject, .Panel = panel, .Value1 = value, .Record1 = record, .File = fileName, .Name = name, .Text = toolTip})
        End Sub

        Public Sub AddHorizontalLine(panel As Integer, value As Double)
            AddObject(New ChartObject With {.Kind = ObjectType.LineStudy, .Study = StudyType.HorizontalLine, .Panel = panel, .Value1 = value, .Name = "Horizontal Line " & value})
        End Sub

        Public Sub AddUserSymbolObject(type As SymbolType, name As String, toolTip As String)
            pending = Sub(a, b) AddObject(PlaceAt(New ChartObject With {.Kind = ObjectType.UserSymbolObject, .Symbol = type, .Name = name, .Text = toolTip}, b))
        End Sub

        Public Sub AddUserText(text As String)
            pending = Sub(a, b) AddObject(PlaceAt(New ChartObject With {.Kind = ObjectType.Text, .Name = text, .Text = text}, b))
        End Sub

        Public Sub AddUserTrendLine(name As String)
            DrawLineStudy(StudyType.TrendLine, name)
        End Sub

        Public Sub DrawLineStudy(type As StudyType, name As String)
            pending = Sub(a, b)
                          Dim o = PlaceAt(New ChartObject With {.Kind = ObjectType.LineStudy, .Study = type, .Name = name}, a)
                          o.Record2 = RecordAt(b.X)
                          o.Value2 = ValueAt(o.Panel, b.Y)
                          AddObject(o)
                          RaiseEvent UserDrawingComplete(Me, New _DStockChartXEvents_UserDrawingCompleteEvent With {.studyType = type, .name = name})
                      End Sub
        End Sub

        Public Sub set_ObjectFillStyle(name As String, type As ObjectType, style As FillStyle)
            FindObject(name, type).Fill = style
            Invalidate()
        End Sub

        Public Sub set_ObjectZOrder(name As String, type As ObjectType, order As ZOrder)
            FindObject(name, type).Back = (order = ZOrder.Back)
            Invalidate()
        End Sub

        ' A panel goes with its series and objects.
        Public Sub RemoveObject(type As ObjectType, name As String)
            If type = ObjectType.StudyPanel Then
                Dim p = chart.Panels.FindIndex(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p < 0 Then Throw New ArgumentException("Panel " & name & " does not exist.")
                chart.Panels.RemoveAt(p)
                chart.Series.RemoveAll(Function(s) s.Panel = p)
                chart.Objects.RemoveAll(Function(o) o.Panel = p)
                For Each item In chart.Series.Cast(Of ChartItem).Concat(chart.Objects).Where(Function(i) i.Panel > p)
                    item.Panel -= 1
                Next
                If chart.Panels.Count > 0 Then chart.Panels(0).Top = 0
            Else
                chart.Objects.Remove(FindObject(name, type))
            End If
            Invalidate()
        End Sub

        Private Function FindObject(name As String, type As ObjectType) As ChartObject
            Dim o = chart.Objects.Find(Function(x) x.Kind = type AndAlso String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            If o Is Nothing Then Throw New ArgumentException("Object " & name & " does not exist.")
            Return o
        End Function

        Private Function PlaceAt(o As ChartObject, pt As Point) As ChartObject
            o.Panel = PanelAt(pt.Y)
            o.Record1 = RecordAt(pt.X)
            o.Value1 = ValueAt(o.Panel, pt.Y)
            Return o
        End Function

        Private Sub AddObject(o As ChartObject)
            chart.Objects.Add(o)
            LoadImage(o)
            Invalidate()
        End Sub

        Private Shared Sub LoadImage(o As ChartObject)
            If o.File <> "" AndAlso File.Exists(LocalPath(o.File)) Then o.Image = Image.FromFile(LocalPath(o.File))
        End Sub

        ' ---- Visible records ----

        Private Sub ShowAll()
            _FirstVisibleRecord = 0
            _LastVisibleRecord = chart.Records.Count - 1
            Invalidate()
        End Sub

        Private Sub ShowRecords(first As Integer, last As Integer)
            If first >= 0 AndAlso last < chart.Records.Count AndAlso first < last Then
                _FirstVisibleRecord = first
                _LastVisibleRecord = last
                Invalidate()
            End If
        End Sub

        Public Sub ScrollLeft(records As Integer)
            ShowRecords(FirstVisibleRecord - records, LastVisibleRecord - records)
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        Public Sub ScrollRight(records As Integer)
            ShowRecords(FirstVisibleRecord + records, LastVisibleRecord + records)
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        Public Sub ZoomIn(records As Integer)
            ShowRecords(FirstVisibleRecord + records, LastVisibleRecord)
            RaiseEvent Zoom(Me, EventArgs.Empty)
        End Sub

        Public Sub ZoomOut(records As Integer)
            ShowRecords(Math.Max(0, FirstVisibleRecord - records), LastVisibleRecord)
            RaiseEvent Zoom(Me, EventArgs.Empty)
        End Sub

        Public Sub ZoomUserDefined()
            pending = Sub(a, b)
                          ShowRecords(Math.Min(RecordAt(a.X), RecordAt(b.X)), Math.Max(RecordAt(a.X), RecordAt(b.X)))
                          RaiseEvent Zoom(Me, EventArgs.Empty)
                      End Sub
        End Sub

        Public Sub ResetZoom()
            ShowAll()
            RaiseEvent Zoom(Me, EventArgs.Empty)
        End Sub

        ' ---- Files, printing and help ----

        Private Shared Function LocalPath(fileName As String) As String
            If String.IsNullOrEmpty(fileName) Then Throw New ArgumentException("No file name was given.")
            Return fileName.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Public Sub SaveFile(fileName As String)
            Using writer As New StreamWriter(LocalPath(fileName))
                Serializer.Serialize(writer, chart)
            End Using
        End Sub

        Public Sub LoadFile(fileName As String)
            Using reader As New StreamReader(LocalPath(fileName))
                chart = CType(Serializer.Deserialize(reader), ChartModel)
            End Using
            chart.Objects.ForEach(AddressOf LoadImage)
            ShowAll()
        End Sub

        Public Sub SaveChartBitmap(fileName As String)
            Dim target = LocalPath(fileName)
            Using bitmap As New Bitmap(Width, Height)
                Using g = Graphics.FromImage(bitmap)
                    Render(g)
                End Using
                bitmap.Save(target, ImageFormat.Bmp)
            End Using
        End Sub

        ' No printer is attached here: the page goes to chart-print.bmp in the temp folder.
        Public Sub PrintChart()
            Dim page = Path.Combine(Path.GetTempPath(), "chart-print.bmp")
            SaveChartBitmap(page)
            Console.WriteLine("Printed the chart to " & page)
        End Sub

        ' Stands in for the help viewer.
        Public Sub ShowHelp(fileName As String, topic As Integer)
            MessageBox.Show("Help file: " & fileName & vbCrLf & "Topic: " & If(topic < 0, "Contents", If(topic < IndicatorNames.Length, IndicatorNames(topic), CStr(topic))), "Help")
        End Sub

        Public Sub ShowLastTick(name As String, value As Double)
            lastTick = FindSeries(name)
            lastTickValue = value
        End Sub

        ' ---- Geometry ----

        Private Function PlotRect(panel As Integer) As Rectangle
            Dim top = CInt(chart.Panels(panel).Top * Height)
            Dim bottom = If(panel + 1 < chart.Panels.Count, CInt(chart.Panels(panel + 1).Top * Height), Height)
            Return New Rectangle(If(ScaleAlignment = STOCKCHARTXLib.ScaleAlignment.Left, ScaleWidth, 0), top, Math.Max(1, Width - ScaleWidth - 1), Math.Max(1, bottom - top - 1))
        End Function

        Private Function SlotWidth() As Double
            Return Math.Max(1, Width - ScaleWidth) / Math.Max(1, LastVisibleRecord - FirstVisibleRecord + 1 + RightDrawingSpace)
        End Function

        Private Function XOf(record As Integer) As Single
            Return CSng(PlotRect(0).Left + (record - FirstVisibleRecord + 0.5) * SlotWidth())
        End Function

        Private Function RecordAt(x As Integer) As Integer
            Return FirstVisibleRecord + CInt(Math.Floor((x - PlotRect(0).Left) / SlotWidth()))
        End Function

        Private Function PanelAt(y As Integer) As Integer
            Dim p = chart.Panels.Count - 1
            While p > 0 AndAlso chart.Panels(p).Top * Height > y
                p -= 1
            End While
            Return p
        End Function

        ' The lowest and highest value in view, or the panel's fixed scale.
        Private Function Range(panel As Integer) As Double()
            Dim p = chart.Panels(panel)
            If Not Double.IsNaN(p.FixedMax) Then Return {p.FixedMin, p.FixedMax}
            Dim low = Double.MaxValue, high = Double.MinValue
            For Each s In chart.Series.Where(Function(x) x.Panel = panel)
                If s.Type = SeriesType.HistogramSeries Then low = Math.Min(low, 0)
                For r = Math.Max(0, FirstVisibleRecord) To Math.Min(LastVisibleRecord, s.Values.Count - 1)
                    If Not Double.IsNaN(s.Values(r)) Then
                        low = Math.Min(low, s.Values(r))
                        high = Math.Max(high, s.Values(r))
                    End If
                Next
            Next
            If high < low Then Return {0, 1}
            Return {low, If(high = low, low + 1, high)}
        End Function

        Private Function YOf(panel As Integer, value As Double) As Single
            Dim rc = PlotRect(panel), r = Range(panel)
            Return CSng(rc.Bottom - Inset - (value - r(0)) / (r(1) - r(0)) * (rc.Height - 2 * Inset))
        End Function

        Private Function ValueAt(panel As Integer, y As Integer) As Double
            Dim rc = PlotRect(panel), r = Range(panel)
            Return r(0) + (rc.Bottom - Inset - y) / (rc.Height - 2 * Inset) * (r(1) - r(0))
        End Function

        ' The open, high and low series that are drawn with a close series as its bars.
        Private Function PriceParts(close As ChartSeries) As ChartSeries()
            Dim symbol = close.Name.Substring(0, close.Name.Length - ".close".Length)
            Return {".open", ".high", ".low"}.Select(Function(part) If(Lookup(symbol & part), close)).ToArray()
        End Function

        Private Shared Function IsPrice(s As ChartSeries) As Boolean
            Return s.Type = SeriesType.CandleSeries OrElse s.Type = SeriesType.PriceSeries
        End Function

        Private Function IsClose(s As ChartSeries) As Boolean
            Return IsPrice(s) AndAlso s.Name.EndsWith(".close", StringComparison.OrdinalIgnoreCase)
        End Function

        ' An open, high or low series whose close is there is drawn, and hit, as part of the close.
        Private Function IsPart(s As ChartSeries) As Boolean
            Dim dot = s.Name.LastIndexOf("."c)
            Return IsPrice(s) AndAlso Not IsClose(s) AndAlso dot > 0 AndAlso Lookup(s.Name.Substring(0, dot) & ".close") IsNot Nothing
        End Function

        Private Function ValueOf(s As ChartSeries, record As Integer) As Double
            Return If(record >= 0 AndAlso record < s.Values.Count, s.Values(record), Double.NaN)
        End Function

        ' The item under a point: an object, a series, else the panel itself.
        Private Function HitTest(pt As Point, ByRef type As ObjectType) As String
            Dim p = PanelAt(pt.Y), r = RecordAt(pt.X)
            For Each o In chart.Objects.Where(Function(x) x.Panel = p).Reverse()
                Dim a As New PointF(XOf(o.Record1), YOf(p, o.Value1))
                Dim area = If(o.Kind <> ObjectType.LineStudy, New RectangleF(a.X - 8, a.Y - 8, 16, 16), RectangleF.FromLTRB(Math.Min(a.X, XOf(o.Record2)) - 4, Math.Min(a.Y, YOf(p, o.Value2)) - 4, Math.Max(a.X, XOf(o.Record2)) + 4, Math.Max(a.Y, YOf(p, o.Value2)) + 4))
                If o.Study = StudyType.HorizontalLine AndAlso o.Kind = ObjectType.LineStudy Then area = New RectangleF(0, a.Y - 4, Width, 8)
                If o.Kind = ObjectType.Text Then area.Width = 8 * o.Text.Length + 8
                If area.Contains(pt) Then
                    type = o.Kind
                    Return o.Name
                End If
            Next
            For Each s In chart.Series.Where(Function(x) x.Panel = p AndAlso Not IsPart(x))
                Dim v = ValueOf(s, r)
                If Double.IsNaN(v) Then Continue For
                Dim top = YOf(p, v), bottom = top
                If IsClose(s) Then
                    Dim parts = PriceParts(s)
                    top = YOf(p, ValueOf(parts(1), r))
                    bottom = YOf(p, ValueOf(parts(2), r))
                ElseIf s.Type = SeriesType.HistogramSeries Then
                    bottom = YOf(p, 0)
                End If
                If pt.Y >= top - 4 AndAlso pt.Y <= bottom + 4 Then
                    type = CType(s.Type, ObjectType)
                    Return s.Name
                End If
            Next
            type = ObjectType.StudyPanel
            Return chart.Panels(p).Name
        End Function

        ' ---- Mouse ----

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If chart.Panels.Count = 0 Then Return
            If dragStart.HasValue Then
                dragEnd = e.Location
                Invalidate()
            End If
            RaiseEvent MouseMoveEvent(Me, New _DStockChartXEvents_MouseMoveEvent With {.x = e.X, .y = e.Y, .record = RecordAt(e.X)})
            Dim type As ObjectType, name = HitTest(e.Location, type)
            If type <> ObjectType.StudyPanel Then RaiseEvent ItemMouseMove(Me, New _DStockChartXEvents_ItemMouseMoveEvent With {.name = name, .x = e.X, .y = e.Y})
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If chart.Panels.Count = 0 Then Return
            If pending IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                dragStart = e.Location
                dragEnd = e.Location
                Return
            End If
            Dim type As ObjectType, name = HitTest(e.Location, type)
            If e.Button = MouseButtons.Right Then
                RaiseEvent ItemRightClick(Me, New _DStockChartXEvents_ItemRightClickEvent With {.name = name, .objectType = type, .x = e.X, .y = e.Y})
            ElseIf e.Button = MouseButtons.Left Then
                If type <> ObjectType.StudyPanel Then RaiseEvent ItemLeftClick(Me, New _DStockChartXEvents_ItemLeftClickEvent With {.name = name, .x = e.X, .y = e.Y})
                If type <= ObjectType.IndicatorSeries Then RaiseEvent SelectSeries(Me, New _DStockChartXEvents_SelectSeriesEvent With {.name = name})
                If ValuePanel Then
                    valueBox = e.Location
                    RaiseEvent ShowInfoPanel(Me, EventArgs.Empty)
                    Invalidate()
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If dragStart.HasValue Then
                Dim start = dragStart.Value, action = pending
                dragStart = Nothing
                pending = Nothing
                action(start, e.Location)
            End If
            valueBox = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If chart.Panels.Count = 0 Then Return
            Dim type As ObjectType, name = HitTest(e.Location, type)
            If type <> ObjectType.StudyPanel Then RaiseEvent ItemDoubleClick(Me, New _DStockChartXEvents_ItemDoubleClickEvent With {.name = name, .x = e.X, .y = e.Y})
        End Sub

        ' ---- Drawing ----

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Render(e.Graphics)
        End Sub

        Private Sub Render(g As Graphics)
            g.Clear(BackColor)
            lastTick = Nothing
            Using fore As New Pen(ForeColor), foreBrush As New SolidBrush(ForeColor), grid As New Pen(GridColor) With {.DashStyle = DashStyle.Dot}
                For p = 0 To chart.Panels.Count - 1
                    Dim rc = PlotRect(p), range = Me.Range(p)
                    Dim scaleX = If(rc.Left = 0, rc.Right + 2, 0)
                    g.DrawRectangle(fore, rc)
                    For i = 0 To 4
                        Dim v = range(0) + (range(1) - range(0)) * i / 4, y = YOf(p, v)
                        If YGrid Then g.DrawLine(grid, rc.Left, y, rc.Right, y)
                        g.DrawString(v.ToString("F" & ScalePrecision), Font, foreBrush, scaleX, y - 7)
                    Next
                    If XGrid Then
                        For r = FirstVisibleRecord To LastVisibleRecord Step Math.Max(1, (LastVisibleRecord - FirstVisibleRecord) \ 8)
                            g.DrawLine(grid, XOf(r), rc.Top, XOf(r), rc.Bottom)
                        Next
                    End If
                    g.SetClip(rc)
                    For Each o In chart.Objects.Where(Function(x) x.Panel = p AndAlso x.Back)
                        DrawObject(g, o, fore)
                    Next
                    For Each s In chart.Series.Where(Function(x) x.Panel = p AndAlso Not IsPart(x))
                        DrawSeries(g, s)
                    Next
                    For Each o In chart.Objects.Where(Function(x) x.Panel = p AndAlso Not x.Back)
                        DrawObject(g, o, fore)
                    Next
                    If DisplayTitles Then
                        Dim x = rc.Left + 2
                        For Each s In chart.Series.Where(Function(i) i.Panel = p)
                            Using b As New SolidBrush(Color.FromArgb(s.Color))
                                g.DrawString(s.Name, Font, b, x, rc.Top + 1)
                            End Using
                            x += g.MeasureString(s.Name, Font).Width + 8
                        Next
                    End If
                    g.ResetClip()
                    RaiseEvent PaintEvent(Me, New _DStockChartXEvents_PaintEvent With {.panel = p})
                    If lastTick IsNot Nothing AndAlso lastTick.Panel = p Then
                        Dim y = YOf(p, lastTickValue)
                        g.FillRectangle(foreBrush, scaleX, y - 8, ScaleWidth - 2, 16)
                        Using b As New SolidBrush(BackColor)
                            g.DrawString(lastTickValue.ToString("F" & ScalePrecision), Font, b, scaleX, y - 7)
                        End Using
                    End If
                Next
                If valueBox.HasValue Then DrawValueBox(g, valueBox.Value, fore, foreBrush)
                If dragStart.HasValue Then g.DrawLine(grid, dragStart.Value, dragEnd)
            End Using
        End Sub

        Private Sub DrawSeries(g As Graphics, s As ChartSeries)
            Dim w = SlotWidth(), half = CSng(w * If(WideCandles, 0.45, 0.3)), close = IsClose(s)
            Dim parts = If(close, PriceParts(s), Nothing)
            Using pen As New Pen(Color.FromArgb(s.Color), s.Weight)
                For r = Math.Max(0, FirstVisibleRecord) To Math.Min(LastVisibleRecord, s.Values.Count - 1)
                    Dim v = s.Values(r), x = XOf(r), y = YOf(s.Panel, v)
                    If Double.IsNaN(v) Then Continue For
                    If close Then
                        Dim open = ValueOf(parts(0), r), yOpen = YOf(s.Panel, open)
                        Dim yHigh = YOf(s.Panel, ValueOf(parts(1), r)), yLow = YOf(s.Panel, ValueOf(parts(2), r))
                        If s.Type = SeriesType.PriceSeries Then
                            g.DrawLine(pen, x, yHigh, x, yLow)
                            g.DrawLine(pen, x - half, yOpen, x, yOpen)
                            g.DrawLine(pen, x, y, x + half, y)
                        Else
                            Dim up = v >= open, color = If(up, If(s.UpColor <> 0, Drawing.Color.FromArgb(s.UpColor), UpColor), If(s.DownColor <> 0, Drawing.Color.FromArgb(s.DownColor), DownColor))
                            If r < s.BarColors.Count AndAlso s.BarColors(r) <> 0 Then color = Drawing.Color.FromArgb(s.BarColors(r))
                            Using wick As New Pen(color, WickWidth), body As New SolidBrush(color)
                                g.DrawLine(wick, x, yHigh, x, yLow)
                                g.FillRectangle(body, x - half, Math.Min(y, yOpen), 2 * half, Math.Max(1, Math.Abs(y - yOpen)))
                            End Using
                        End If
                    ElseIf s.Type = SeriesType.HistogramSeries Then
                        g.DrawLine(pen, x, y, x, YOf(s.Panel, 0))
                    ElseIf r > 0 AndAlso r - 1 < s.Values.Count AndAlso Not Double.IsNaN(s.Values(r - 1)) AndAlso r > FirstVisibleRecord Then
                        g.DrawLine(pen, XOf(r - 1), YOf(s.Panel, s.Values(r - 1)), x, y)
                    End If
                Next
            End Using
        End Sub

        Private Sub DrawObject(g As Graphics, o As ChartObject, fore As Pen)
            Dim a As New PointF(XOf(o.Record1), YOf(o.Panel, o.Value1))
            Select Case o.Kind
                Case ObjectType.LineStudy
                    Dim b As New PointF(XOf(o.Record2), YOf(o.Panel, o.Value2))
                    Dim area = RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
                    Select Case o.Study
                        Case StudyType.HorizontalLine
                            g.DrawLine(fore, 0, a.Y, Width, a.Y)
                        Case StudyType.Ellipse
                            g.DrawEllipse(fore, area)
                        Case StudyType.Rectangle
                            If o.Fill = FillStyle.Solid Then g.FillRectangle(Brushes.LightSteelBlue, area)
                            g.DrawRectangle(fore, area.X, area.Y, area.Width, area.Height)
                        Case Else
                            g.DrawLine(fore, a, b)
                    End Select
                Case ObjectType.Text
                    Using brush As New SolidBrush(ForeColor)
                        g.DrawString(o.Text, Font, brush, a.X, a.Y - 7)
                    End Using
                Case Else
                    If o.Image IsNot Nothing Then
                        g.DrawImage(o.Image, a.X - 8, a.Y - 8, 16, 16)
                        g.DrawRectangle(fore, a.X - 8, a.Y - 8, 16, 16)
                    Else
                        Using brush As New SolidBrush({Color.Green, Color.Red, Color.Blue}(o.Symbol))
                            g.FillEllipse(brush, a.X - 6, a.Y - 6, 12, 12)
                        End Using
                        g.DrawString("BSX".Substring(o.Symbol, 1), Font, Brushes.White, a.X - 5, a.Y - 7)
                    End If
            End Select
        End Sub

        ' The values at the clicked record, in the gradient when GradientValueView is set.
        Private Sub DrawValueBox(g As Graphics, pt As Point, fore As Pen, foreBrush As Brush)
            Dim p = PanelAt(pt.Y), r = RecordAt(pt.X)
            If r < 0 OrElse r >= chart.Records.Count Then Return
            Dim text = DateOf(chart.Records(r)).ToShortDateString()
            For Each s In chart.Series.Where(Function(x) x.Panel = p)
                text &= vbCrLf & s.Name & ": " & ValueOf(s, r).ToString("F" & ScalePrecision)
            Next
            Dim size = g.MeasureString(text, Font)
            Dim box As New RectangleF(pt.X + 8, pt.Y + 8, size.Width + 4, size.Height + 4)
            Using fill As Brush = If(GradientValueView, New LinearGradientBrush(box, GradientTop, GradientBottom, 90.0F), New SolidBrush(BackColor))
                g.FillRectangle(fill, box)
            End Using
            g.DrawRectangle(fore, box.X, box.Y, box.Width, box.Height)
            g.DrawString(text, Font, foreBrush, box.X + 2, box.Y + 2)
        End Sub
    End Class
End Namespace
