' Stand-in for the chart control's type library STOCKCHARTXLib (an ActiveX control, which cannot be
' had here): the enumerations that the form names.
Namespace Global.STOCKCHARTXLib
    Public Enum SeriesType
        LineSeries = 1
        CandleSeries = 2
        PriceSeries = 3
        HistogramSeries = 4
        IndicatorSeries = 5
    End Enum

    ' A series' object type has the number of its SeriesType.
    Public Enum ObjectType
        LineSeries = 1
        CandleSeries = 2
        PriceSeries = 3
        HistogramSeries = 4
        IndicatorSeries = 5
        StudyPanel = 6
        SymbolObject = 7
        UserSymbolObject = 8
        LineStudy = 9
        Text = 10
    End Enum

    Public Enum SymbolType
        LimitBuy
        LimitSell
        [Exit]
    End Enum

    Public Enum StudyType
        TrendLine
        Ellipse
        Rectangle
        SpeedLines
        GannFan
        FibonacciArcs
        FibonacciFan
        FibonacciRetracements
        FibonacciTimeZones
        TironeLevels
        QuadrantLines
        RaffRegression
        ErrorChannels
        HorizontalLine
    End Enum

    Public Enum ParamType
        DlgInt
        DlgSelect
        DlgText
        DlgUpdown
    End Enum

    Public Enum FillStyle
        Hollow
        Solid
    End Enum

    Public Enum ZOrder
        Front
        Back
    End Enum

    Public Enum ScaleType
        SemiLog
        Linear
    End Enum

    Public Enum ScaleAlignment
        Right
        Left
    End Enum
End Namespace
