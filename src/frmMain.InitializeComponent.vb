Option Strict Off
Option Explicit On
Imports AxSTOCKCHARTXLib
Imports STOCKCHARTXLib
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.StockChartX1 = New AxSTOCKCHARTXLib.AxStockChartX()
		Me.picControls = New System.Windows.Forms.Panel()
		Me.cmdRight = New System.Windows.Forms.Button()
		Me.cmdLeft = New System.Windows.Forms.Button()
		Me.cmdZoomIn = New System.Windows.Forms.Button()
		Me.cmdZoomOut = New System.Windows.Forms.Button()
		Me.cmdUserZoom = New System.Windows.Forms.Button()
		Me.cmdUnZoom = New System.Windows.Forms.Button()
		Me.cmdAddNew = New System.Windows.Forms.Button()
		Me.cboPriceStyles = New System.Windows.Forms.ComboBox()
		Me.Frame8 = New System.Windows.Forms.GroupBox()
		Me.txtMouse = New System.Windows.Forms.TextBox()
		Me.lstEvents = New System.Windows.Forms.ListBox()
		Me.Frame9 = New System.Windows.Forms.GroupBox()
		Me.cmdHelp = New System.Windows.Forms.Button()
		Me.cmdIndicator = New System.Windows.Forms.Button()
		Me.cboIndicators = New System.Windows.Forms.ComboBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.mnuAlign = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
		Me._mnuAlign_0 = New System.Windows.Forms.MenuItem()
		Me._mnuAlign_1 = New System.Windows.Forms.MenuItem()
		Me.mnuBarStyle = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
		Me._mnuBarStyle_0 = New System.Windows.Forms.MenuItem()
		Me._mnuBarStyle_1 = New System.Windows.Forms.MenuItem()
		Me.mnuGrid = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
		Me._mnuGrid_0 = New System.Windows.Forms.MenuItem()
		Me._mnuGrid_1 = New System.Windows.Forms.MenuItem()
		Me.mnuScale = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
		Me._mnuScale_0 = New System.Windows.Forms.MenuItem()
		Me._mnuScale_1 = New System.Windows.Forms.MenuItem()
		Me.MainMenu1 = New System.Windows.Forms.MainMenu()
		Me.mnuFile = New System.Windows.Forms.MenuItem()
		Me.mnuReload = New System.Windows.Forms.MenuItem()
		Me.s1 = New System.Windows.Forms.MenuItem()
		Me.mnuPrint = New System.Windows.Forms.MenuItem()
		Me.s2 = New System.Windows.Forms.MenuItem()
		Me.mnuSaveBitmap = New System.Windows.Forms.MenuItem()
		Me.mnuSave = New System.Windows.Forms.MenuItem()
		Me.mnuLoad = New System.Windows.Forms.MenuItem()
		Me.s3 = New System.Windows.Forms.MenuItem()
		Me.mnuExit = New System.Windows.Forms.MenuItem()
		Me.mnuView = New System.Windows.Forms.MenuItem()
		Me.mnuScaleType = New System.Windows.Forms.MenuItem()
		Me.mnuScaleAlignment = New System.Windows.Forms.MenuItem()
		Me.mnuGridXY = New System.Windows.Forms.MenuItem()
		Me.mnuScaleDecimals = New System.Windows.Forms.MenuItem()
		Me.mnuRightDrawingSpace = New System.Windows.Forms.MenuItem()
		Me.mnuRealtime = New System.Windows.Forms.MenuItem()
		Me.mnuRecordLabels = New System.Windows.Forms.MenuItem()
		Me.mnuSeperators = New System.Windows.Forms.MenuItem()
		Me.mnuSeperatorBorders = New System.Windows.Forms.MenuItem()
		Me.mnuTitles = New System.Windows.Forms.MenuItem()
		Me.mnuLeftClickValuePanel = New System.Windows.Forms.MenuItem()
		Me.mnuSetYScale = New System.Windows.Forms.MenuItem()
		Me.mnuResetYScale = New System.Windows.Forms.MenuItem()
		Me.s4 = New System.Windows.Forms.MenuItem()
		Me.mnuCrosshairs = New System.Windows.Forms.MenuItem()
		Me.mnuDrawing = New System.Windows.Forms.MenuItem()
		Me.MenuItem2 = New System.Windows.Forms.MenuItem()
		Me.mnuTrendLine = New System.Windows.Forms.MenuItem()
		Me.mnuEllipse = New System.Windows.Forms.MenuItem()
		Me.mnuRectangle = New System.Windows.Forms.MenuItem()
		Me.mnuSpeedLines = New System.Windows.Forms.MenuItem()
		Me.mnuGannFan = New System.Windows.Forms.MenuItem()
		Me.mnuFibonacciArcs = New System.Windows.Forms.MenuItem()
		Me.mnuFibonacciFan = New System.Windows.Forms.MenuItem()
		Me.mnuFibonacciRetracements = New System.Windows.Forms.MenuItem()
		Me.mnuFibonacciTimeZones = New System.Windows.Forms.MenuItem()
		Me.mnuTironeLevels = New System.Windows.Forms.MenuItem()
		Me.mnuQuadrantLines = New System.Windows.Forms.MenuItem()
		Me.mnuRaffRegression = New System.Windows.Forms.MenuItem()
		Me.mnuErrorChannels = New System.Windows.Forms.MenuItem()
		Me.MenuItem4 = New System.Windows.Forms.MenuItem()
		Me.mnuSolidRectangle = New System.Windows.Forms.MenuItem()
		Me.mnuAddHorizontalLine = New System.Windows.Forms.MenuItem()
		Me.mnuAddSymbols = New System.Windows.Forms.MenuItem()
		Me.mnuAddFileBmp = New System.Windows.Forms.MenuItem()
		Me.mnuAddText = New System.Windows.Forms.MenuItem()
		Me.mnuColors = New System.Windows.Forms.MenuItem()
		Me.mnuForeColor = New System.Windows.Forms.MenuItem()
		Me.mnuBackColor = New System.Windows.Forms.MenuItem()
		Me.mnuGridColor = New System.Windows.Forms.MenuItem()
		Me.mnuUpColor = New System.Windows.Forms.MenuItem()
		Me.mnuDownColor = New System.Windows.Forms.MenuItem()
		Me.mnuSeriesColor = New System.Windows.Forms.MenuItem()
		Me.mnuBarColor = New System.Windows.Forms.MenuItem()
		Me.MenuItem1 = New System.Windows.Forms.MenuItem()
		Me.mnuGradientBottom = New System.Windows.Forms.MenuItem()
		Me.mnuGradientValueView = New System.Windows.Forms.MenuItem()
		Me.mnuStyles = New System.Windows.Forms.MenuItem()
		Me.mnuWickWidth = New System.Windows.Forms.MenuItem()
		Me.mnuThreeD = New System.Windows.Forms.MenuItem()
		Me.mnuBarStyles = New System.Windows.Forms.MenuItem()
		Me.mnuWideCandles = New System.Windows.Forms.MenuItem()
		Me.mnuDarvasBoxes = New System.Windows.Forms.MenuItem()
		Me.mnuSeriesUpDownColors = New System.Windows.Forms.MenuItem()
		Me.mnuData = New System.Windows.Forms.MenuItem()
		Me.mnuGetMax = New System.Windows.Forms.MenuItem()
		Me.mnuGetMin = New System.Windows.Forms.MenuItem()
		Me.s5 = New System.Windows.Forms.MenuItem()
		Me.mnuGetSeriesValue = New System.Windows.Forms.MenuItem()
		Me.mnuSetValue = New System.Windows.Forms.MenuItem()
		Me.s6 = New System.Windows.Forms.MenuItem()
		Me.mnuIndicatorValue = New System.Windows.Forms.MenuItem()
		Me.mnuSeriesNames = New System.Windows.Forms.MenuItem()
		Me.MenuItem3 = New System.Windows.Forms.MenuItem()
		Me.mnuCustomIndicator = New System.Windows.Forms.MenuItem()
		Me.mnuHelp = New System.Windows.Forms.MenuItem()
		Me.mnuAbout = New System.Windows.Forms.MenuItem()
		Me.s7 = New System.Windows.Forms.MenuItem()
		Me.mnuContents = New System.Windows.Forms.MenuItem()
		Me.ctmDeleteSeries = New System.Windows.Forms.ContextMenu()
		Me.mniDeleteSeries = New System.Windows.Forms.MenuItem()
		Me.ctmDeleteObject = New System.Windows.Forms.ContextMenu()
		Me.mniDeleteObject = New System.Windows.Forms.MenuItem()
		CType(StockChartX1, System.ComponentModel.ISupportInitialize).BeginInit()
		picControls.SuspendLayout()
		Frame8.SuspendLayout()
		Frame9.SuspendLayout()
		CType(mnuAlign, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(mnuBarStyle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(mnuGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(mnuScale, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'StockChartX1
		'
		Me.StockChartX1.Enabled = true
		Me.StockChartX1.Location = New System.Drawing.Point(0, 152)
		Me.StockChartX1.Name = "StockChartX1"
		Me.StockChartX1.OcxState = CType(resources.GetObject("StockChartX1.OcxState"),System.Windows.Forms.AxHost.State)
		Me.StockChartX1.Size = New System.Drawing.Size(585, 384)
		Me.StockChartX1.TabIndex = 12
		'
		'picControls
		'
		Me.picControls.BackColor = System.Drawing.SystemColors.Control
		Me.picControls.Controls.Add(Me.cmdRight)
		Me.picControls.Controls.Add(Me.cmdLeft)
		Me.picControls.Controls.Add(Me.cmdZoomIn)
		Me.picControls.Controls.Add(Me.cmdZoomOut)
		Me.picControls.Controls.Add(Me.cmdUserZoom)
		Me.picControls.Controls.Add(Me.cmdUnZoom)
		Me.picControls.Controls.Add(Me.cmdAddNew)
		Me.picControls.Controls.Add(Me.cboPriceStyles)
		Me.picControls.Controls.Add(Me.Frame8)
		Me.picControls.Controls.Add(Me.Frame9)
		Me.picControls.Controls.Add(Me.Label4)
		Me.picControls.Cursor = System.Windows.Forms.Cursors.Default
		Me.picControls.Dock = System.Windows.Forms.DockStyle.Top
		Me.picControls.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.picControls.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picControls.Location = New System.Drawing.Point(0, 0)
		Me.picControls.Name = "picControls"
		Me.picControls.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picControls.Size = New System.Drawing.Size(584, 153)
		Me.picControls.TabIndex = 0
		Me.picControls.TabStop = true
		'
		'cmdRight
		'
		Me.cmdRight.BackColor = System.Drawing.SystemColors.Control
		Me.cmdRight.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRight.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdRight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRight.Location = New System.Drawing.Point(256, 19)
		Me.cmdRight.Name = "cmdRight"
		Me.cmdRight.Size = New System.Drawing.Size(22, 25)
		Me.cmdRight.TabIndex = 4
		Me.cmdRight.Text = ">"
		'
		'cmdLeft
		'
		Me.cmdLeft.BackColor = System.Drawing.SystemColors.Control
		Me.cmdLeft.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLeft.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdLeft.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLeft.Location = New System.Drawing.Point(232, 19)
		Me.cmdLeft.Name = "cmdLeft"
		Me.cmdLeft.Size = New System.Drawing.Size(22, 25)
		Me.cmdLeft.TabIndex = 3
		Me.cmdLeft.Text = "<"
		'
		'cmdZoomIn
		'
		Me.cmdZoomIn.BackColor = System.Drawing.SystemColors.Control
		Me.cmdZoomIn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdZoomIn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdZoomIn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdZoomIn.Location = New System.Drawing.Point(200, 19)
		Me.cmdZoomIn.Name = "cmdZoomIn"
		Me.cmdZoomIn.Size = New System.Drawing.Size(22, 25)
		Me.cmdZoomIn.TabIndex = 2
		Me.cmdZoomIn.Text = "+"
		'
		'cmdZoomOut
		'
		Me.cmdZoomOut.BackColor = System.Drawing.SystemColors.Control
		Me.cmdZoomOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdZoomOut.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdZoomOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdZoomOut.Location = New System.Drawing.Point(176, 19)
		Me.cmdZoomOut.Name = "cmdZoomOut"
		Me.cmdZoomOut.Size = New System.Drawing.Size(22, 25)
		Me.cmdZoomOut.TabIndex = 1
		Me.cmdZoomOut.Text = "-"
		'
		'cmdUserZoom
		'
		Me.cmdUserZoom.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUserZoom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUserZoom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdUserZoom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUserZoom.Location = New System.Drawing.Point(296, 19)
		Me.cmdUserZoom.Name = "cmdUserZoom"
		Me.cmdUserZoom.Size = New System.Drawing.Size(73, 25)
		Me.cmdUserZoom.TabIndex = 5
		Me.cmdUserZoom.Text = "Zoom Icon"
		'
		'cmdUnZoom
		'
		Me.cmdUnZoom.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUnZoom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUnZoom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdUnZoom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUnZoom.Location = New System.Drawing.Point(376, 19)
		Me.cmdUnZoom.Name = "cmdUnZoom"
		Me.cmdUnZoom.Size = New System.Drawing.Size(73, 25)
		Me.cmdUnZoom.TabIndex = 6
		Me.cmdUnZoom.Text = "Reset Zoom"
		'
		'cmdAddNew
		'
		Me.cmdAddNew.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAddNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddNew.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdAddNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddNew.Location = New System.Drawing.Point(472, 19)
		Me.cmdAddNew.Name = "cmdAddNew"
		Me.cmdAddNew.Size = New System.Drawing.Size(105, 25)
		Me.cmdAddNew.TabIndex = 7
		Me.cmdAddNew.Text = "Add New Bar"
		'
		'cboPriceStyles
		'
		Me.cboPriceStyles.BackColor = System.Drawing.SystemColors.Window
		Me.cboPriceStyles.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboPriceStyles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboPriceStyles.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cboPriceStyles.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboPriceStyles.ItemHeight = 14
		Me.cboPriceStyles.Location = New System.Drawing.Point(16, 23)
		Me.cboPriceStyles.Name = "cboPriceStyles"
		Me.cboPriceStyles.Size = New System.Drawing.Size(137, 22)
		Me.cboPriceStyles.TabIndex = 0
		'
		'Frame8
		'
		Me.Frame8.BackColor = System.Drawing.SystemColors.Control
		Me.Frame8.Controls.Add(Me.txtMouse)
		Me.Frame8.Controls.Add(Me.lstEvents)
		Me.Frame8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame8.Location = New System.Drawing.Point(256, 48)
		Me.Frame8.Name = "Frame8"
		Me.Frame8.Size = New System.Drawing.Size(321, 97)
		Me.Frame8.TabIndex = 5
		Me.Frame8.TabStop = false
		Me.Frame8.Text = "Events"
		'
		'txtMouse
		'
		Me.txtMouse.Location = New System.Drawing.Point(8, 74)
		Me.txtMouse.Name = "txtMouse"
		Me.txtMouse.Size = New System.Drawing.Size(305, 20)
		Me.txtMouse.TabIndex = 12
		Me.txtMouse.Text = ""
		'
		'lstEvents
		'
		Me.lstEvents.BackColor = System.Drawing.SystemColors.Window
		Me.lstEvents.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstEvents.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.lstEvents.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstEvents.ItemHeight = 14
		Me.lstEvents.Location = New System.Drawing.Point(8, 13)
		Me.lstEvents.Name = "lstEvents"
		Me.lstEvents.Size = New System.Drawing.Size(305, 60)
		Me.lstEvents.TabIndex = 11
		'
		'Frame9
		'
		Me.Frame9.BackColor = System.Drawing.SystemColors.Control
		Me.Frame9.Controls.Add(Me.cmdHelp)
		Me.Frame9.Controls.Add(Me.cmdIndicator)
		Me.Frame9.Controls.Add(Me.cboIndicators)
		Me.Frame9.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame9.Location = New System.Drawing.Point(16, 48)
		Me.Frame9.Name = "Frame9"
		Me.Frame9.Size = New System.Drawing.Size(233, 97)
		Me.Frame9.TabIndex = 1
		Me.Frame9.TabStop = false
		Me.Frame9.Text = "Technical Analysis"
		'
		'cmdHelp
		'
		Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Location = New System.Drawing.Point(16, 56)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Size = New System.Drawing.Size(89, 25)
		Me.cmdHelp.TabIndex = 10
		Me.cmdHelp.Text = "Indicator Help"
		'
		'cmdIndicator
		'
		Me.cmdIndicator.BackColor = System.Drawing.SystemColors.Control
		Me.cmdIndicator.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIndicator.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdIndicator.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIndicator.Location = New System.Drawing.Point(120, 56)
		Me.cmdIndicator.Name = "cmdIndicator"
		Me.cmdIndicator.Size = New System.Drawing.Size(97, 25)
		Me.cmdIndicator.TabIndex = 9
		Me.cmdIndicator.Text = "Add Indicator"
		'
		'cboIndicators
		'
		Me.cboIndicators.BackColor = System.Drawing.SystemColors.Window
		Me.cboIndicators.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboIndicators.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboIndicators.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cboIndicators.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboIndicators.Location = New System.Drawing.Point(16, 24)
		Me.cboIndicators.Name = "cboIndicators"
		Me.cboIndicators.Size = New System.Drawing.Size(201, 22)
		Me.cboIndicators.TabIndex = 8
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(137, 17)
		Me.Label4.TabIndex = 9
		Me.Label4.Text = "Price Style"
		'
		'mnuAlign
		'
		Me._mnuAlign_0.Checked = true
		Me.mnuAlign.SetIndex(Me._mnuAlign_0, CType(0,Short))
		Me._mnuAlign_0.Index = 0
		Me._mnuAlign_0.Text = "Align &Right"
		Me.mnuAlign.SetIndex(Me._mnuAlign_1, CType(1,Short))
		Me._mnuAlign_1.Index = 1
		Me._mnuAlign_1.Text = "Align &Left"
		'
		'mnuBarStyle
		'
		Me._mnuBarStyle_0.Index = 0
		Me.mnuBarStyle.SetIndex(Me._mnuBarStyle_0, CType(0,Short))
		Me._mnuBarStyle_0.Text = "Standard"
		Me._mnuBarStyle_1.Checked = true
		Me._mnuBarStyle_1.Index = 1
		Me.mnuBarStyle.SetIndex(Me._mnuBarStyle_1, CType(1,Short))
		Me._mnuBarStyle_1.Text = "Candlestick"
		'
		'mnuGrid
		'
		Me.mnuGrid.SetIndex(Me._mnuGrid_0, CType(0,Short))
		Me._mnuGrid_0.Index = 0
		Me._mnuGrid_0.Text = "Show &X Grid"
		Me._mnuGrid_1.Checked = true
		Me.mnuGrid.SetIndex(Me._mnuGrid_1, CType(1,Short))
		Me._mnuGrid_1.Index = 1
		Me._mnuGrid_1.Text = "Show &Y Grid"
		'
		'mnuScale
		'
		Me.mnuScale.SetIndex(Me._mnuScale_0, CType(0,Short))
		Me._mnuScale_0.Index = 0
		Me._mnuScale_0.Text = "&Semi-Log"
		Me._mnuScale_1.Checked = true
		Me.mnuScale.SetIndex(Me._mnuScale_1, CType(1,Short))
		Me._mnuScale_1.Index = 1
		Me._mnuScale_1.Text = "&Linear"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuView, Me.mnuDrawing, Me.mnuColors, Me.mnuStyles, Me.mnuData, Me.mnuHelp})
		'
		'mnuFile
		'
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReload, Me.s1, Me.mnuPrint, Me.s2, Me.mnuSaveBitmap, Me.mnuSave, Me.mnuLoad, Me.s3, Me.mnuExit})
		Me.mnuFile.Text = "&File"
		'
		'mnuReload
		'
		Me.mnuReload.Index = 0
		Me.mnuReload.Text = "Reload &Test File"
		'
		's1
		'
		Me.s1.Index = 1
		Me.s1.Text = "-"
		'
		'mnuPrint
		'
		Me.mnuPrint.Index = 2
		Me.mnuPrint.Text = "&Print Chart"
		'
		's2
		'
		Me.s2.Index = 3
		Me.s2.Text = "-"
		'
		'mnuSaveBitmap
		'
		Me.mnuSaveBitmap.Index = 4
		Me.mnuSaveBitmap.Text = "Sa&ve Chart Bitmap"
		'
		'mnuSave
		'
		Me.mnuSave.Index = 5
		Me.mnuSave.Text = "&Save Chart"
		'
		'mnuLoad
		'
		Me.mnuLoad.Index = 6
		Me.mnuLoad.Text = "&Load Chart"
		'
		's3
		'
		Me.s3.Index = 7
		Me.s3.Text = "-"
		'
		'mnuExit
		'
		Me.mnuExit.Index = 8
		Me.mnuExit.Text = "E&xit"
		'
		'mnuView
		'
		Me.mnuView.Index = 1
		Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuScaleType, Me.mnuScaleAlignment, Me.mnuGridXY, Me.mnuScaleDecimals, Me.mnuRightDrawingSpace, Me.mnuRealtime, Me.mnuRecordLabels, Me.mnuSeperators, Me.mnuSeperatorBorders, Me.mnuTitles, Me.mnuLeftClickValuePanel, Me.mnuSetYScale, Me.mnuResetYScale, Me.s4, Me.mnuCrosshairs})
		Me.mnuView.Text = "&View"
		'
		'mnuScaleType
		'
		Me.mnuScaleType.Index = 0
		Me.mnuScaleType.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._mnuScale_0, Me._mnuScale_1})
		Me.mnuScaleType.Text = "&Scale Type"
		'
		'mnuScaleAlignment
		'
		Me.mnuScaleAlignment.Index = 1
		Me.mnuScaleAlignment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._mnuAlign_0, Me._mnuAlign_1})
		Me.mnuScaleAlignment.Text = "Scale &Alignment"
		'
		'mnuGridXY
		'
		Me.mnuGridXY.Index = 2
		Me.mnuGridXY.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._mnuGrid_0, Me._mnuGrid_1})
		Me.mnuGridXY.Text = "&Grids"
		'
		'mnuScaleDecimals
		'
		Me.mnuScaleDecimals.Index = 3
		Me.mnuScaleDecimals.Text = "&Scale Decimals"
		'
		'mnuRightDrawingSpace
		'
		Me.mnuRightDrawingSpace.Index = 4
		Me.mnuRightDrawingSpace.Text = "&Right Drawing Space"
		'
		'mnuRealtime
		'
		Me.mnuRealtime.Index = 5
		Me.mnuRealtime.Text = "Real&time Mode"
		'
		'mnuRecordLabels
		'
		Me.mnuRecordLabels.Index = 6
		Me.mnuRecordLabels.Text = "Show Records for X labels"
		'
		'mnuSeperators
		'
		Me.mnuSeperators.Index = 7
		Me.mnuSeperators.Text = "&Panel Seperators"
		'
		'mnuSeperatorBorders
		'
		Me.mnuSeperatorBorders.Index = 8
		Me.mnuSeperatorBorders.Text = "Panel &Borders"
		'
		'mnuTitles
		'
		Me.mnuTitles.Checked = true
		Me.mnuTitles.Index = 9
		Me.mnuTitles.Text = "Display Titles"
		'
		'mnuLeftClickValuePanel
		'
		Me.mnuLeftClickValuePanel.Checked = true
		Me.mnuLeftClickValuePanel.Index = 10
		Me.mnuLeftClickValuePanel.Text = "&Enable Left Click Box"
		'
		'mnuSetYScale
		'
		Me.mnuSetYScale.Index = 11
		Me.mnuSetYScale.Text = "Set &Y Scale"
		'
		'mnuResetYScale
		'
		Me.mnuResetYScale.Index = 12
		Me.mnuResetYScale.Text = "Reset Y Scale"
		'
		's4
		'
		Me.s4.Index = 13
		Me.s4.Text = "-"
		'
		'mnuCrosshairs
		'
		Me.mnuCrosshairs.Index = 14
		Me.mnuCrosshairs.Text = "Show Crosshairs"
		'
		'mnuDrawing
		'
		Me.mnuDrawing.Index = 2
		Me.mnuDrawing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.mnuAddHorizontalLine, Me.mnuAddSymbols, Me.mnuAddFileBmp, Me.mnuAddText})
		Me.mnuDrawing.Text = "&Drawing"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 0
		Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTrendLine, Me.mnuEllipse, Me.mnuRectangle, Me.mnuSpeedLines, Me.mnuGannFan, Me.mnuFibonacciArcs, Me.mnuFibonacciFan, Me.mnuFibonacciRetracements, Me.mnuFibonacciTimeZones, Me.mnuTironeLevels, Me.mnuQuadrantLines, Me.mnuRaffRegression, Me.mnuErrorChannels, Me.MenuItem4, Me.mnuSolidRectangle})
		Me.MenuItem2.Text = "Add &Line Study"
		'
		'mnuTrendLine
		'
		Me.mnuTrendLine.Index = 0
		Me.mnuTrendLine.Text = "Trend Line"
		'
		'mnuEllipse
		'
		Me.mnuEllipse.Index = 1
		Me.mnuEllipse.Text = "Ellipse"
		'
		'mnuRectangle
		'
		Me.mnuRectangle.Index = 2
		Me.mnuRectangle.Text = "Rectangle"
		'
		'mnuSpeedLines
		'
		Me.mnuSpeedLines.Index = 3
		Me.mnuSpeedLines.Text = "Speed Lines"
		'
		'mnuGannFan
		'
		Me.mnuGannFan.Index = 4
		Me.mnuGannFan.Text = "Gann Fan "
		'
		'mnuFibonacciArcs
		'
		Me.mnuFibonacciArcs.Index = 5
		Me.mnuFibonacciArcs.Text = "Fibonacci Arcs"
		'
		'mnuFibonacciFan
		'
		Me.mnuFibonacciFan.Index = 6
		Me.mnuFibonacciFan.Text = "Fibonacci Fan"
		'
		'mnuFibonacciRetracements
		'
		Me.mnuFibonacciRetracements.Index = 7
		Me.mnuFibonacciRetracements.Text = "Fibonacci Retracements"
		'
		'mnuFibonacciTimeZones
		'
		Me.mnuFibonacciTimeZones.Index = 8
		Me.mnuFibonacciTimeZones.Text = "Fibonacci Time Zones"
		'
		'mnuTironeLevels
		'
		Me.mnuTironeLevels.Index = 9
		Me.mnuTironeLevels.Text = "Tirone Levels"
		'
		'mnuQuadrantLines
		'
		Me.mnuQuadrantLines.Index = 10
		Me.mnuQuadrantLines.Text = "Quadrant Lines"
		'
		'mnuRaffRegression
		'
		Me.mnuRaffRegression.Index = 11
		Me.mnuRaffRegression.Text = "Raff Regression"
		'
		'mnuErrorChannels
		'
		Me.mnuErrorChannels.Index = 12
		Me.mnuErrorChannels.Text = "Error Channels"
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 13
		Me.MenuItem4.Text = "-"
		'
		'mnuSolidRectangle
		'
		Me.mnuSolidRectangle.Index = 14
		Me.mnuSolidRectangle.Text = "Draw Solid Rectangle"
		'
		'mnuAddHorizontalLine
		'
		Me.mnuAddHorizontalLine.Index = 1
		Me.mnuAddHorizontalLine.Text = "Add Hori&zontal Line"
		'
		'mnuAddSymbols
		'
		Me.mnuAddSymbols.Index = 2
		Me.mnuAddSymbols.Text = "Add &Symbol Objects"
		'
		'mnuAddFileBmp
		'
		Me.mnuAddFileBmp.Index = 3
		Me.mnuAddFileBmp.Text = "Add File BMP Symbols"
		'
		'mnuAddText
		'
		Me.mnuAddText.Index = 4
		Me.mnuAddText.Text = "Add Text Object"
		'
		'mnuColors
		'
		Me.mnuColors.Index = 3
		Me.mnuColors.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuForeColor, Me.mnuBackColor, Me.mnuGridColor, Me.mnuUpColor, Me.mnuDownColor, Me.mnuSeriesColor, Me.mnuBarColor, Me.MenuItem1, Me.mnuGradientBottom, Me.mnuGradientValueView})
		Me.mnuColors.Text = "&Colors"
		'
		'mnuForeColor
		'
		Me.mnuForeColor.Index = 0
		Me.mnuForeColor.Text = "Fore Color"
		'
		'mnuBackColor
		'
		Me.mnuBackColor.Index = 1
		Me.mnuBackColor.Text = "Back Color"
		'
		'mnuGridColor
		'
		Me.mnuGridColor.Index = 2
		Me.mnuGridColor.Text = "Grid Color"
		'
		'mnuUpColor
		'
		Me.mnuUpColor.Index = 3
		Me.mnuUpColor.Text = "Up Tick Color"
		'
		'mnuDownColor
		'
		Me.mnuDownColor.Index = 4
		Me.mnuDownColor.Text = "Down Tick Color"
		'
		'mnuSeriesColor
		'
		Me.mnuSeriesColor.Index = 5
		Me.mnuSeriesColor.Text = "Series Color"
		'
		'mnuBarColor
		'
		Me.mnuBarColor.Index = 6
		Me.mnuBarColor.Text = "Single Bar Color"
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 7
		Me.MenuItem1.Text = "Gradient Top"
		'
		'mnuGradientBottom
		'
		Me.mnuGradientBottom.Index = 8
		Me.mnuGradientBottom.Text = "Gradient Bottom"
		'
		'mnuGradientValueView
		'
		Me.mnuGradientValueView.Index = 9
		Me.mnuGradientValueView.Text = "Gradient Value View"
		'
		'mnuStyles
		'
		Me.mnuStyles.Index = 4
		Me.mnuStyles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWickWidth, Me.mnuThreeD, Me.mnuBarStyles, Me.mnuWideCandles, Me.mnuDarvasBoxes, Me.mnuSeriesUpDownColors})
		Me.mnuStyles.Text = "&Styles"
		'
		'mnuWickWidth
		'
		Me.mnuWickWidth.Index = 0
		Me.mnuWickWidth.Text = "Candle wick width"
		'
		'mnuThreeD
		'
		Me.mnuThreeD.Checked = true
		Me.mnuThreeD.Index = 1
		Me.mnuThreeD.Text = "Three D Style"
		'
		'mnuBarStyles
		'
		Me.mnuBarStyles.Index = 2
		Me.mnuBarStyles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._mnuBarStyle_0, Me._mnuBarStyle_1})
		Me.mnuBarStyles.Text = "Bar Style"
		'
		'mnuWideCandles
		'
		Me.mnuWideCandles.Index = 3
		Me.mnuWideCandles.Text = "Show Wide Candles"
		'
		'mnuDarvasBoxes
		'
		Me.mnuDarvasBoxes.Index = 4
		Me.mnuDarvasBoxes.Text = "Display Darvas Boxes"
		'
		'mnuSeriesUpDownColors
		'
		Me.mnuSeriesUpDownColors.Index = 5
		Me.mnuSeriesUpDownColors.Text = "Series Up/Down Colors"
		'
		'mnuData
		'
		Me.mnuData.Index = 5
		Me.mnuData.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGetMax, Me.mnuGetMin, Me.s5, Me.mnuGetSeriesValue, Me.mnuSetValue, Me.s6, Me.mnuIndicatorValue, Me.mnuSeriesNames, Me.MenuItem3, Me.mnuCustomIndicator})
		Me.mnuData.Text = "&Data"
		'
		'mnuGetMax
		'
		Me.mnuGetMax.Index = 0
		Me.mnuGetMax.Text = "Get Max Value"
		'
		'mnuGetMin
		'
		Me.mnuGetMin.Index = 1
		Me.mnuGetMin.Text = "Get Min Value"
		'
		's5
		'
		Me.s5.Index = 2
		Me.s5.Text = "-"
		'
		'mnuGetSeriesValue
		'
		Me.mnuGetSeriesValue.Index = 3
		Me.mnuGetSeriesValue.Text = "Get Series Value"
		'
		'mnuSetValue
		'
		Me.mnuSetValue.Index = 4
		Me.mnuSetValue.Text = "Set Series Value"
		'
		's6
		'
		Me.s6.Index = 5
		Me.s6.Text = "-"
		'
		'mnuIndicatorValue
		'
		Me.mnuIndicatorValue.Index = 6
		Me.mnuIndicatorValue.Text = "Get Indicator Value"
		'
		'mnuSeriesNames
		'
		Me.mnuSeriesNames.Index = 7
		Me.mnuSeriesNames.Text = "Get All Series Names"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 8
		Me.MenuItem3.Text = "-"
		'
		'mnuCustomIndicator
		'
		Me.mnuCustomIndicator.Index = 9
		Me.mnuCustomIndicator.Text = "Add Custom Indicator"
		'
		'mnuHelp
		'
		Me.mnuHelp.Index = 6
		Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout, Me.s7, Me.mnuContents})
		Me.mnuHelp.Text = "&Help"
		'
		'mnuAbout
		'
		Me.mnuAbout.Index = 0
		Me.mnuAbout.Text = "About Example"
		'
		's7
		'
		Me.s7.Index = 1
		Me.s7.Text = "-"
		'
		'mnuContents
		'
		Me.mnuContents.Index = 2
		Me.mnuContents.Text = "&Contents"
		'
		'ctmDeleteSeries
		'
		Me.ctmDeleteSeries.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniDeleteSeries})
		'
		'mniDeleteSeries
		'
		Me.mniDeleteSeries.Index = 0
		Me.mniDeleteSeries.Text = "&Delete Series"
		'
		'ctmDeleteObject
		'
		Me.ctmDeleteObject.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniDeleteObject})
		'
		'mniDeleteObject
		'
		Me.mniDeleteObject.Index = 0
		Me.mniDeleteObject.Text = "&Delete Object"
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(584, 536)
		Me.Controls.Add(Me.StockChartX1)
		Me.Controls.Add(Me.picControls)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Location = New System.Drawing.Point(4, 42)
		Me.Menu = Me.MainMenu1
		Me.Name = "frmMain"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "StockChartX Example Project for VB.NET"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(StockChartX1, System.ComponentModel.ISupportInitialize).EndInit()
		picControls.ResumeLayout(false)
		Frame8.ResumeLayout(false)
		Frame9.ResumeLayout(false)
		CType(mnuAlign, System.ComponentModel.ISupportInitialize).EndInit()
		CType(mnuBarStyle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(mnuGrid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(mnuScale, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(false)
	End Sub
End Class
