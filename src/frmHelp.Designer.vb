Partial Class frmHelp
	Inherits System.Windows.Forms.Form
	
	#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents txtHelp As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtHelp = New System.Windows.Forms.TextBox()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
		Me.SuspendLayout()
		'
		'txtHelp
		'
		Me.txtHelp.AcceptsReturn = False
		Me.txtHelp.AutoSize = False
		Me.txtHelp.BackColor = System.Drawing.SystemColors.Control
		Me.txtHelp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtHelp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtHelp.Location = New System.Drawing.Point(0, 0)
		Me.txtHelp.MaxLength = 0
		Me.txtHelp.Multiline = True
		Me.txtHelp.Name = "txtHelp"
		Me.txtHelp.ReadOnly = True
		Me.txtHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtHelp.Size = New System.Drawing.Size(401, 120)
		Me.txtHelp.TabIndex = 0
		Me.txtHelp.Text = "This example covers most features of StockChartX. Data is loaded from a text file" &
   " in this example (although you can experiment with loading data from a real time" &
   " API, database, etc.). Clicking the 'Add New Bar' button simulates adding data i" &
   "n real time. If you have any questions about this example, please contact us at " &
   "support@chartvendor.example"
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(320, 128)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(73, 25)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "&OK"
		'
		'frmHelp
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(401, 159)
		Me.Controls.Add(txtHelp)
		Me.Controls.Add(cmdOK)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmHelp"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "StockChartX Example Project for VB.NET"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
