''' <summary>
''' Form whose OK button closes it, while changes to its text box run no code.
''' </summary>
Friend Class frmHelp
	Inherits System.Windows.Forms.Form
	
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
	
       
	Private Sub txtHelp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHelp.TextChanged

	End Sub
End Class
