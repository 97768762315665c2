' Lets the user pick a thickness from CondSet.grdATU rows and stores the choice in EobjSetProp.
' Load copies each row's ID and thickness into arrays and fills tickList in ascending order.
' SetBtn_Click maps the picked text back to a row ID.
Option Strict Off
Option Explicit On
Friend Class SelectAtusa
	Inherits System.Windows.Forms.Form
	
	'板厚が未設定かどうかを調べるフラグ
	Dim fNoData As Boolean
	
	Private iAtuID() As Short
	Private rAtusa() As Single
	
	Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub SelectAtusa_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		If fNoData Then
			fNoData = False
			SetBtn.Enabled = False
		End If
		
		tickList.Focus()
	End Sub
	
    Private Sub SelectAtusa_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim i As Short 'コレクション番号
        Dim j As Short 'ループカウンタ

        Me.Text = My.Resources.str0540
        CancelBtn.Text = My.Resources.str0307

        Call Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        fNoData = False

        tickList.Items.Clear()

        '入力されている厚さを格納する
        Dim iAtuSum As Short = CondSet.grdATU.Rows.Count()
        ' The arrays get Count + 1 slots, but the loop reads only rows 0 to Count - 2.
        ReDim Preserve iAtuID(iAtuSum)
        ReDim Preserve rAtusa(iAtuSum)

        For i = 0 To iAtuSum - 2

            ' The last cell set here bounds the row search in SetBtn_Click.
            CondSet.grdATU.CurrentCell = CondSet.grdATU(0, i)
            iAtuID(i) = CondSet.grdATU(0, i).Value
            CondSet.grdATU.CurrentCell = CondSet.grdATU(1, i)
            rAtusa(i) = CSng(Val(CondSet.grdATU(1, i).Value))

            '厚さを格納したリストを作成する(厚さを昇順にする)
            If i = 0 Then
                tickList.Items.Add((CStr(rAtusa(i))))
            Else
                ' Each entry is selected so its text can be parsed. The new value goes before the
                ' first larger one, or at the end. With 1.2 and 3.2 listed, 2.3 is inserted at
                ' index 1.
                For j = 0 To CShort(tickList.Items.Count() - 1)
                    tickList.SelectedIndex = j
                    If rAtusa(i) < CDbl(tickList.Text) Then
                        tickList.Items.Insert(j, (CStr(rAtusa(i))))
                        Exit For
                    End If
                    If j = tickList.Items.Count() - 1 Then
                        tickList.Items.Add((CStr(rAtusa(i))))
                    End If
                Next j
            End If
        Next i

    End Sub
	
	Private Sub SetBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SetBtn.Click
		Dim i As Short
		'現在選択している厚さを追加する
		If tickList.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1041)

        Else
			'選択している板厚のIDを検索する
			EobjSetProp.SelAtusa = CSng(tickList.Text)

            ' Rows are matched by text. When several rows match, the last match's ID is kept.
            For i = 0 To CondSet.grdATU.CurrentCell.RowIndex
                If tickList.Text = CStr(CSng(Val(CondSet.grdATU(1, i).Value))) Then
                    EobjSetProp.SelAtuID = CShort(CondSet.grdATU(0, i).Value)
                End If
            Next i


			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()
		End If
	End Sub
End Class
