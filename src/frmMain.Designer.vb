Option Strict Off
Option Explicit On

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents mnuPrint As System.Windows.Forms.MenuItem
	Public WithEvents s2 As System.Windows.Forms.MenuItem
	Public WithEvents mnuSaveBitmap As System.Windows.Forms.MenuItem
	Public WithEvents mnuSave As System.Windows.Forms.MenuItem
	Public WithEvents mnuLoad As System.Windows.Forms.MenuItem
	Public WithEvents s3 As System.Windows.Forms.MenuItem
	Public WithEvents mnuExit As System.Windows.Forms.MenuItem
	Public WithEvents mnuFile As System.Windows.Forms.MenuItem
	Public WithEvents _mnuScale_0 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuScale_1 As System.Windows.Forms.MenuItem
	Public WithEvents mnuScaleType As System.Windows.Forms.MenuItem
	Public WithEvents _mnuAlign_0 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuAlign_1 As System.Windows.Forms.MenuItem
	Public WithEvents mnuScaleAlignment As System.Windows.Forms.MenuItem
	Public WithEvents _mnuGrid_0 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuGrid_1 As System.Windows.Forms.MenuItem
	Public WithEvents mnuGridXY As System.Windows.Forms.MenuItem
    Public WithEvents mnuScaleDecimals As System.Windows.Forms.MenuItem
	Public WithEvents mnuRightDrawingSpace As System.Windows.Forms.MenuItem
	Public WithEvents mnuRealtime As System.Windows.Forms.MenuItem
	Public WithEvents mnuRecordLabels As System.Windows.Forms.MenuItem
    Public WithEvents mnuSeperators As System.Windows.Forms.MenuItem
    Public WithEvents mnuSeperatorBorders As System.Windows.Forms.MenuItem
	Public WithEvents mnuTitles As System.Windows.Forms.MenuItem
	Public WithEvents mnuLeftClickValuePanel As System.Windows.Forms.MenuItem
    Public WithEvents mnuSetYScale As System.Windows.Forms.MenuItem
    Public WithEvents mnuResetYScale As System.Windows.Forms.MenuItem
    Public WithEvents s4 As System.Windows.Forms.MenuItem
	Public WithEvents mnuCrosshairs As System.Windows.Forms.MenuItem
    Public WithEvents mnuView As System.Windows.Forms.MenuItem
	Public WithEvents mnuAddHorizontalLine As System.Windows.Forms.MenuItem
	Public WithEvents mnuAddSymbols As System.Windows.Forms.MenuItem
	Public WithEvents mnuAddFileBmp As System.Windows.Forms.MenuItem
	Public WithEvents mnuAddText As System.Windows.Forms.MenuItem
    Public WithEvents mnuDrawing As System.Windows.Forms.MenuItem
    Public WithEvents mnuForeColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuBackColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuGridColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuUpColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuDownColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuSeriesColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuBarColor As System.Windows.Forms.MenuItem
	Public WithEvents mnuColors As System.Windows.Forms.MenuItem
	Public WithEvents mnuWickWidth As System.Windows.Forms.MenuItem
	Public WithEvents mnuThreeD As System.Windows.Forms.MenuItem
	Public WithEvents _mnuBarStyle_0 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuBarStyle_1 As System.Windows.Forms.MenuItem
	Public WithEvents mnuBarStyles As System.Windows.Forms.MenuItem
    Public WithEvents mnuWideCandles As System.Windows.Forms.MenuItem
    Public WithEvents mnuDarvasBoxes As System.Windows.Forms.MenuItem
#End Region
End Class
