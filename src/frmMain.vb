' Main window of a chart demo that uses the STOCKCHARTXLib charting library and Windows Forms. The
' Shared Main entry point creates and runs one instance of the form. The class holds the form's
' controls, its menus and context menus, a few fields that keep values between calls, and an
' import of the HTML Help API. Option Compare Text makes the = and Like string comparisons in this
' file ignore case.
Option Compare Text

Imports STOCKCHARTXLib
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
  Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the ANSI entry point HtmlHelpA, so the file name is marshalled as an ANSI string.
    ''' The window handle and the command data are passed as 32-bit Integer values.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, _
         ByVal pszFile As String, _
         ByVal uCommand As Integer, _
         ByVal dwData As Integer) As Integer

  Private currentBar As Integer
  ''' <summary>
  ''' Stays Nothing until it is given a size with ReDim, so reading an element before that throws.
  ''' </summary>
  Private Data() As BarData

  ''' <summary>
  ''' These fields belong to the form instance and keep their values between calls to its members.
  ''' </summary>
  Private m_name As String
  Private m_objectType As Integer
  Private m_record As Integer
  Private m_X As Single
  Private m_Y As Single
#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' The form is started in a single-threaded apartment, which Windows Forms and COM controls such
  ''' as this charting library need. Application.Run does not return until this form closes.
  ''' </summary>
  <STAThread()> _
  Public Shared Sub Main()
    Application.Run(New frmMain())
  End Sub

  ''' <summary>
  ''' InitializeComponent must run before any control field is used, because WithEvents fields stay
  ''' Nothing until they are assigned.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
    ' Disposing is True only for an explicit Dispose call, so the component container is released
    ' only in that case. The null check covers a form to which no components were added.
    ' MyBase.Dispose runs in every case.
    If Disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(Disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer
  Public ToolTip1 As System.Windows.Forms.ToolTip
  Public MainMenu1 As System.Windows.Forms.MainMenu
  Public WithEvents cmdRight As System.Windows.Forms.Button
  Public WithEvents cmdLeft As System.Windows.Forms.Button
  Public WithEvents cmdZoomIn As System.Windows.Forms.Button
  Public WithEvents cmdZoomOut As System.Windows.Forms.Button
  Public WithEvents cmdUserZoom As System.Windows.Forms.Button
  Public WithEvents cmdUnZoom As System.Windows.Forms.Button
  Public WithEvents cboPriceStyles As System.Windows.Forms.ComboBox
  Public WithEvents lstEvents As System.Windows.Forms.ListBox
  Public WithEvents Frame8 As System.Windows.Forms.GroupBox
  Public WithEvents cmdHelp As System.Windows.Forms.Button
  Public WithEvents cmdIndicator As System.Windows.Forms.Button
  Public WithEvents cboIndicators As System.Windows.Forms.ComboBox
  Public WithEvents Frame9 As System.Windows.Forms.GroupBox
  Public WithEvents Label4 As System.Windows.Forms.Label
  ''' <summary>
  ''' These use MenuItemArray from the VB6 compatibility library, which groups menu items into
  ''' indexed arrays so one handler can serve every item in a group.
  ''' </summary>
  Public WithEvents mnuAlign As VB6.MenuItemArray
  Public WithEvents mnuBarStyle As VB6.MenuItemArray
  Public WithEvents mnuGrid As VB6.MenuItemArray
  Public WithEvents mnuScale As VB6.MenuItemArray
  Public WithEvents mnuReload As System.Windows.Forms.MenuItem
  Public WithEvents s1 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' Two separate context menus, one for deleting a series and one for deleting an object, each
  ''' with its own item.
  ''' </summary>
  Friend WithEvents ctmDeleteSeries As System.Windows.Forms.ContextMenu
  Friend WithEvents mniDeleteSeries As System.Windows.Forms.MenuItem
  Friend WithEvents mniDeleteObject As System.Windows.Forms.MenuItem
  Friend WithEvents ctmDeleteObject As System.Windows.Forms.ContextMenu
  Friend WithEvents txtMouse As System.Windows.Forms.TextBox
  Friend WithEvents mnuSeriesUpDownColors As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuGradientBottom As System.Windows.Forms.MenuItem
  Friend WithEvents mnuGradientValueView As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSeriesNames As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuTrendLine As System.Windows.Forms.MenuItem
  Friend WithEvents mnuEllipse As System.Windows.Forms.MenuItem
  Friend WithEvents mnuRectangle As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSpeedLines As System.Windows.Forms.MenuItem
  Friend WithEvents mnuGannFan As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFibonacciArcs As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFibonacciFan As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFibonacciRetracements As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFibonacciTimeZones As System.Windows.Forms.MenuItem
  Friend WithEvents mnuTironeLevels As System.Windows.Forms.MenuItem
  Friend WithEvents mnuQuadrantLines As System.Windows.Forms.MenuItem
  Friend WithEvents mnuRaffRegression As System.Windows.Forms.MenuItem
  Friend WithEvents mnuErrorChannels As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCustomIndicator As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSolidRectangle As System.Windows.Forms.MenuItem
#End Region
End Class
