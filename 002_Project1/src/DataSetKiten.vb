' Dialog for entering a base-point offset and applying it to the current edit. Load fills the two
' text boxes with either zero or the rounded offset held in jele3(0), and pressing a Kitenpoint
' control recomputes that offset through the shared EDrawObj state. Command1 scales the typed
' values by SsRitu, adds them to the base point of jele3(Eizumenid), flips the vertical coordinate
' against the drawing height and passes the point to E_DataEdit before closing. Both text boxes
' select all their text on entry and fall back to "0" when left holding non-numeric text.
Option Strict Off
Option Explicit On

Friend Class DataSetKiten
	Inherits System.Windows.Forms.Form
    'ClickAllSelectテキスト全選択(最初のクリックで必ず全選択はせず)
    Private bClickAllSelectFlag_Text1 As Boolean
    ''' <summary>
    ''' Set by Enter only when focus arrives while a mouse button is down, and consumed by the next
    ''' MouseDown, so the select-all happens once per mouse entry.
    ''' </summary>
    Private bClickAllSelectFlag_Text2 As Boolean
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		Dim S_kx As Single
		Dim S_ky As Single
		Dim HWHT As Single
		' Drawing-area height in millimetres. Subtracting from it turns an upward y into a
		' downward client y: height 200, Kiteny 50 and offset 10 give 140.
		HWHT = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)
		
		' Non-numeric text makes CSng fail, which jumps to the message below and leaves the dialog
		' open.
		On Error GoTo ERR_Renamed
		
		S_kx = CSng(Text1.Text) / SsRitu
		S_ky = CSng(Text2.Text) / SsRitu
		
		' Mode 10 only stores a text position. The other modes move the edit points and may reset
		' E_DataEdit.
		If EDrawObj.H_flag <> 10 Then
			
			Call E_DataEdit.Edit_point1(jele3(Eizumenid).Kitenx + S_kx, HWHT - jele3(Eizumenid).Kiteny - S_ky, 0)
			Call E_DataEdit.Edit_point2(jele3(Eizumenid).Kitenx + S_kx, HWHT - jele3(Eizumenid).Kiteny - S_ky)
			
			' The edit data is replaced only after the points are set, and the flag is cleared so
			' the reset happens once.
			If ShokikaFlag = True Then
				Call ReleaseEditData()
				E_DataEdit = New EditData
				ShokikaFlag = False
			End If
			
		Else
			
            E_DataEdit.TextPx = jele3(Eizumenid).Kitenx + S_kx
            E_DataEdit.TextPy = HWHT - jele3(Eizumenid).Kiteny - S_ky
			
		End If
		
		Me.Close()
		
		Exit Sub
		
ERR_Renamed: 
        MsgBox(My.Resources.str1079)
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
	
	Private Sub DataSetKiten_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim n2 As Integer
		Dim n3 As Integer
		
		Me.Left = MDIForm1.Left + MDIForm1.Width * 2 / 3
		Me.Top = MDIForm1.Top + (MDIForm1.Height - Me.Height)
		
		Me.Text = My.Resources.str0412
		kitenset.Text = My.Resources.str0414
		Command2.Text = My.Resources.str0307
		
		' In these modes the offset starts at zero. Otherwise it comes from ESeekminix and
		' ESeekminiy.
		If EDrawObj.H_flag = 9 Or EDrawObj.H_flag = 4 Or EDrawObj.H_flag = 2 Or EDrawObj.H_flag = 10 Or EDrawObj.H_flag = 6 Then
			
			Text1.Text = 0
			Text2.Text = 0
			
		Else 
			
			jele3(0).WK_HL = ESeekminix / SsRitu
			jele3(0).WK_VR = ESeekminiy / SsRitu
			
			' Assigning to Integer rounds, so the display keeps two decimals: 12.347 becomes
			' 1234.7, then 1235, then 12.35.
			n2 = jele3(0).WK_HL * SsRitu * 100
			n3 = jele3(0).WK_VR * SsRitu * 100
			
			Text1.Text = n2 / 100#
			Text2.Text = n3 / 100#
			
		End If
		
		'ClickAllSelectテキスト全選択(最初のクリックで必ず全選択はせず)
		bClickAllSelectFlag_Text1 = False
		bClickAllSelectFlag_Text2 = False
		
	End Sub
	
	Private Sub Kitenpoint_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Kitenpoint.MouseDown
		Dim Index As Short = Kitenpoint.GetIndex(eventSender)
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		Dim n2 As Integer
		Dim n3 As Integer
		
		On Error GoTo ERR_Renamed
		
		' The pressed control's index goes into CatchFlag. Mode 1 corrects through CatchHosei and
		' other modes through EditCatchHosei, after which the boxes show the new jele3(0) offset.
		If EDrawObj.H_flag = 1 Then
			
			EDrawObj.CatchFlag = Index
			
			Call CatchHosei()
			
		Else
			
			EDrawObj.CatchFlag = Index
			
			Call EditCatchHosei()
			
			n2 = jele3(0).WK_HL * SsRitu * 100
			n3 = jele3(0).WK_VR * SsRitu * 100
			
			Text1.Text = n2 / 100#
			Text2.Text = n3 / 100#
			
		End If
		
		Exit Sub
		
' Errors are ignored here and the text boxes keep their previous values.
ERR_Renamed: 
	End Sub
	
	'UPGRADE_WARNING: イベント Text1.TextChanged は、フォームが初期化される前に発生するおそれがあります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		
		
		Dim L_i2 As Short
		
		
		If Text1.Text = "" Then Exit Sub
		If Text1.Text = "-" Then Exit Sub
		
		
		If Not Short.TryParse(Text1.Text, L_i2) Then
			
			Exit Sub
			
		End If
		
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        ' Focus gained by a click defers select-all to MouseDown, while focus gained from the
        ' keyboard selects at once.
        If System.Windows.Forms.Control.MouseButtons Then
            bClickAllSelectFlag_Text1 = True
            Exit Sub
        End If
        Text1.SelectAll()
    End Sub

    Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
        'テキスト全選択(最初のクリックで必ず全選択はせず)
        If bClickAllSelectFlag_Text1 Then
            Text1.SelectAll()
            ' Clearing the flag lets later clicks place the caret normally.
            bClickAllSelectFlag_Text1 = False
        End If
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave

        Dim L_Fn_ret As Boolean
        Dim S_code As Single

        L_Fn_ret = Single.TryParse(Text1.Text, S_code)

        ' Resetting to "0" keeps Command1 from hitting its conversion error on this box.
        If L_Fn_ret = False Then
            Text1.Text = "0"
        End If

    End Sub
	
	'UPGRADE_WARNING: イベント Text2.TextChanged は、フォームが初期化される前に発生するおそれがあります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		
		
		
		Dim L_i2 As Short
		
		
		If Text2.Text = "" Then Exit Sub
		If Text2.Text = "-" Then Exit Sub
		
		
		If Not Short.TryParse(Text2.Text, L_i2) Then
			
			Exit Sub
		End If
		
	End Sub
	
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        ' Same deferred select-all as for Text1.
        If System.Windows.Forms.Control.MouseButtons Then
            bClickAllSelectFlag_Text2 = True
            Exit Sub
        End If
        Text2.SelectAll()
    End Sub

    Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseDown
        'テキスト全選択(最初のクリックで必ず全選択はせず)
        If bClickAllSelectFlag_Text2 Then
            Text2.SelectAll()
            bClickAllSelectFlag_Text2 = False
        End If
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave

        Dim L_Fn_ret As Boolean
        Dim S_code As Single

        L_Fn_ret = Single.TryParse(Text2.Text, S_code)

        ' Same fallback to "0" as for Text1.
        If L_Fn_ret = False Then
            Text2.Text = "0"
        End If

    End Sub
End Class
