' Places this form over the main window's status bar, matches its size, and shows a resource
' string in its label.
Option Strict Off
Option Explicit On
Friend Class SaveLoad
	Inherits System.Windows.Forms.Form
	
	Private Sub SaveLoad_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Left = CInt(MDIForm1.Left + VB6Compatibility.TwipsToPixelsX(120))
		' Top is the main form's top plus its height, less the status bar height and a 120-twip
		' margin.
		Me.Top = CInt(MDIForm1.Top + (MDIForm1.Height - MDIForm1.StatusBar1.Height - VB6Compatibility.TwipsToPixelsY(120)))
		
		'大きさをステータスバーと等しくする
		Me.Height = MDIForm1.StatusBar1.Height
		Me.Width = MDIForm1.StatusBar1.Width
		
		'上端dataの中央に文字列を表示
		Label1.Top = 0
		Label1.Left = CInt(VB6Compatibility.TwipsToPixelsX(1540))
		
		Label1.Height = Me.Height
		Label1.Width = Me.Width - Label1.Left
		
		Label1.Text = My.Resources.str1104
		
	End Sub
End Class
