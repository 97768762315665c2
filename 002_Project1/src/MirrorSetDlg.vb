' Dialog that offers a choice between two options. Loading sets the captions from resources and
' preselects Option1. OK writes True to E_DataEdit.gHorizon when Option1 is checked and False
' otherwise. Cancel sets CanselFlag instead and leaves gHorizon unchanged.
Option Strict Off
Option Explicit On
Friend Class MirrorSetDlg
	Inherits System.Windows.Forms.Form
	
	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		CanselFlag = True
		Me.Close()
	End Sub
	
	Private Sub MirrorSetDlg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Text = My.Resources.str1240
		CancelButton_Renamed.Text = My.Resources.str0307
		
		Option1.Checked = True
		Option2.Checked = False
		
	End Sub
	
	Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
		
		If Option1.Checked Then
			
			'上下対象
			E_DataEdit.gHorizon = True
			
		Else 
			
			'左右対象
			E_DataEdit.gHorizon = False
			
		End If 
		
		Me.Close()
	End Sub
End Class
