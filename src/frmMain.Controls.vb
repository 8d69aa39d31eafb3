' Declares the form's menu items, a panel, a button and a StockChartX ActiveX chart as WithEvents
' fields, so their events can be bound with Handles clauses on this partial class.
Imports System.Math
Imports AxSTOCKCHARTXLib
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each field is Public, so code outside the form can reach these controls directly.
    ''' </summary>
    Public WithEvents mnuStyles As System.Windows.Forms.MenuItem
    Public WithEvents mnuGetMax As System.Windows.Forms.MenuItem
    Public WithEvents mnuGetMin As System.Windows.Forms.MenuItem
    Public WithEvents s5 As System.Windows.Forms.MenuItem
    Public WithEvents mnuGetSeriesValue As System.Windows.Forms.MenuItem
    Public WithEvents mnuSetValue As System.Windows.Forms.MenuItem
    Public WithEvents s6 As System.Windows.Forms.MenuItem
    Public WithEvents mnuIndicatorValue As System.Windows.Forms.MenuItem
    Public WithEvents mnuData As System.Windows.Forms.MenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Public WithEvents s7 As System.Windows.Forms.MenuItem
    Public WithEvents mnuContents As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public WithEvents picControls As System.Windows.Forms.Panel
    Public WithEvents cmdAddNew As System.Windows.Forms.Button
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new chart instance moves any Handles bindings
    ''' to that instance.
    ''' </summary>
    Public WithEvents StockChartX1 As AxSTOCKCHARTXLib.AxStockChartX
#End Region

End Class
