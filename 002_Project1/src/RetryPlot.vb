' Shows a localized yes/no prompt and records which button closed it, along with a roller flag
' tied to a checkbox. A caller can preset the checkbox through SetCheckRoller. That change flows
' through chkRoller_CheckStateChanged into mIsRoller. After the form closes, the caller reads
' FormDialogResult and isRoller.
Option Strict Off
Option Explicit On
Friend Class RetryPlot
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each member holds the matching MsgBoxResult value, so results compare directly with MsgBox
	''' return codes.
	''' </summary>
	Enum EnumDialogResult
		Cancel = MsgBoxResult.Cancel
		Yes = MsgBoxResult.Yes
		no = MsgBoxResult.No
	End Enum

	Private mDialogResult As EnumDialogResult = EnumDialogResult.Cancel
	Private mIsRoller As Boolean
	ReadOnly Property FormDialogResult() As EnumDialogResult
		Get
			Return mDialogResult
		End Get
	End Property

	ReadOnly Property isRoller() As Boolean
		Get
			Return mIsRoller
		End Get
	End Property

	Private Sub btnNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNo.Click

		'「いいえ」が押下されたら

		mDialogResult = EnumDialogResult.no
		' Only the two buttons set the result; closing by the title bar's close box leaves it
		' as Cancel.
		Me.Close()

	End Sub

	Private Sub btnYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnYes.Click
		'「はい」が押下されたら

		mDialogResult = EnumDialogResult.Yes
		Me.Close()
	End Sub

	Private Sub chkRoller_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRoller.CheckStateChanged
		If chkRoller.CheckState = System.Windows.Forms.CheckState.Checked Then
			mIsRoller = True
		Else
			mIsRoller = False
		End If
	End Sub

	''' <summary>
	''' Setting CheckState raises CheckStateChanged, and that handler is what updates mIsRoller.
	''' </summary>
	Public Sub SetCheckRoller(ByRef isRoller As Boolean)
		If isRoller = True Then
			chkRoller.CheckState = System.Windows.Forms.CheckState.Checked

		Else
			chkRoller.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub

	Private Sub RetryPlot_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Me.Text = My.Resources.str1205
		retryMsg.Text = My.Resources.str1200
		chkRoller.Text = My.Resources.str1342
		btnYes.Text = My.Resources.str1343
		btnNo.Text = My.Resources.str1344

		' The checkbox is hidden on every load, so the user cannot change the preset roller state.
		chkRoller.Visible = False

	End Sub
End Class
