' A form for checking the output area on the plotter before output. On load it finds the data
' bounds through SeekMinimam and copies them into EtMaxDataArea. Each move button first calls
' FirstCheck, which prepares the plotter if needed and sends a pen-setup string. It then moves the
' pen to a corner or the centre, or outlines the whole rectangle, by building text in EsComBuf and
' sending it with PlotCtrl. Any failed send clears EobjSetProp.PlotFlag and closes the form.
' Command5 ends the session and sets PlotFlag True.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.compatibility

Friend Class CutArea
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Whether the pen is lowered after each move. It starts from the INI setting in Load and
	''' PenIcon toggles it.
	''' </summary>
	Dim fPenDown As Boolean
	''' <summary>
	''' Set True only once FirstCheck gets past plotter preparation, so Command5 sends the end
	''' command only when the plotter was actually engaged.
	''' </summary>
	Dim MoveFlag As Boolean
	''' <summary>
	''' Reset by each FirstCheck. Only a failed move send sets it, so the five-step outline stops at
	''' the first failed move.
	''' </summary>
	Dim fMoveFailed As Boolean

	Private Sub AllAreaCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllAreaCmd.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		' bOutputArea chooses one combined rectangle command from MakeAllAreaStr. Otherwise five
		' separate moves trace the rectangle and return to the start corner to close it.
		If bOutputArea Then
			Call AllArea(EtMaxDataArea.rectLeft, EtMaxDataArea.Bottom, EtMaxDataArea.rectRight, EtMaxDataArea.Top)
		Else
			PenMove(EtMaxDataArea.rectLeft, EtMaxDataArea.Bottom)
			PenMove(EtMaxDataArea.rectRight, EtMaxDataArea.Bottom)
			PenMove(EtMaxDataArea.rectRight, EtMaxDataArea.Top)
			PenMove(EtMaxDataArea.rectLeft, EtMaxDataArea.Top)
			PenMove(EtMaxDataArea.rectLeft, EtMaxDataArea.Bottom)
		End If
	End Sub

	Private Sub Center_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Center.Click
		Dim middlex, middley As Single
		If Not FirstCheck Then Me.Close() : Exit Sub
		' The centre is the mean of the bounds; for example, left 10 and right 110 give middlex
		' 60.
		middlex = (EtMaxDataArea.rectRight + EtMaxDataArea.rectLeft) / 2
		middley = (EtMaxDataArea.Top + EtMaxDataArea.Bottom) / 2
		PenMove(middlex, middley)
	End Sub

	Private Sub ResetScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ResetScale.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		' Recomputes the scaling and resends the DRAW pen setup.
		Call Scaling()
		Call MakePenSetStr("DRAW")
		Call PlotCtrl(EsComBuf)
	End Sub

	Private Sub TopLeft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TopLeft.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		PenMove(EtMaxDataArea.rectLeft, EtMaxDataArea.Top)
	End Sub

	Private Sub TopRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TopRight.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		PenMove(EtMaxDataArea.rectRight, EtMaxDataArea.Top)
	End Sub

	Private Sub BottomLeft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BottomLeft.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		PenMove(EtMaxDataArea.rectLeft, EtMaxDataArea.Bottom)
	End Sub

	Private Sub BottomRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BottomRight.Click
		If Not FirstCheck Then Me.Close() : Exit Sub
		PenMove(EtMaxDataArea.rectRight, EtMaxDataArea.Bottom)
	End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		' If the end command fails, PlotFlag ends False and PlotAfter is skipped. Otherwise the
		' form always closes with PlotFlag True, even if no move was made.
		If MoveFlag = True Then
			If Not PlotCtrl(CFGFileData.Command.ENDCommand) Then
                EobjSetProp.PlotFlag = False : _
                Me.Close() : Exit Sub
			End If
			If EfPlotterInitComp Then Call PlotAfter()
		End If
        EobjSetProp.PlotFlag = True : _
        Me.Close()
	End Sub

    Private Sub CutArea_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        MoveFlag = False
        Me.Text = My.Resources.str0350
        Command5.Text = My.Resources.str0351
        Label2.Text = My.Resources.str0352

        '原点検出プレート不要の場合 (v2.11.7)
        ResetScale.Visible = False

        ' Only the values 0 and 1 switch the panel pictures; any other value leaves them as the
        ' designer set them.
        If CFGFileData.Config.Origin = 0 Then
            OpePanel_0_PictureBox.Visible = True
            OpePanel_90_PictureBox.Visible = False
        ElseIf CFGFileData.Config.Origin = 1 Then
            OpePanel_0_PictureBox.Visible = False
            OpePanel_90_PictureBox.Visible = True
        End If

        SeekMinimam()
        ' Top takes the maximum y and Bottom the minimum y, so Top minus Bottom below is the
        ' positive height.
        EtMaxDataArea.rectLeft = EsMinix
        EtMaxDataArea.rectRight = EsMaxx
        EtMaxDataArea.Top = EsMaxy
        EtMaxDataArea.Bottom = EsMiniy

        fPenDown = INIFileData.OutputSetting.OutputAreaPenDown
        If fPenDown Then
            DownIcon.Visible = True
            UpIcon.Visible = False
        Else
            DownIcon.Visible = False
            UpIcon.Visible = True
        End If

        ' The "##.0" format rounds to one decimal, so 123.456 shows as "123.5". A value under 1,
        ' such as 0.5, shows as ".5" because # digits are optional.
        Label4.Text = Format(EtMaxDataArea.Top - EtMaxDataArea.Bottom, "##.0")
        Label5.Text = Format(EtMaxDataArea.rectRight - EtMaxDataArea.rectLeft, "##.0")
        ' Only X and Y are applied, so the zero width and height are ignored and the form is
        ' centred on the primary screen.
        Call Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        'V6.0.0.2:出力設定ウィンドウではポインター確認用・PEN確認用のトレース確認ツールを表示する
        '確認ツール種類切替(共通)初期化 2018.07.23
        CheckTool_Frame.Text = My.Resources.str1401
        CheckTool_Pointer_Radio.Text = My.Resources.str1402
        CheckTool_Pen_Radio.Text = My.Resources.str9001

        'V6.0.0.2⑨:
        If CFGFileData.Config.TraceOutput = True Then
            ' The pointer/pen choice is shown only when trace output is enabled; FirstCheck reads
            ' it only in that case.
            CheckTool_Frame.Visible = True
            CheckTool_Pointer_Radio.Visible = True
            CheckTool_Pen_Radio.Visible = True
        Else
            CheckTool_Frame.Visible = False
            CheckTool_Pointer_Radio.Visible = False
            CheckTool_Pen_Radio.Visible = False
        End If

        'V7.0.0.4:基本ポインターを選択できるように修正
        CheckTool_Pointer_Radio.Checked = True
        CheckTool_Pen_Radio.Checked = False
    End Sub

    'V7.0.0.4:基本ポインターを選択できるように修正
    Private Sub CheckTool_Pointer_RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckTool_Pointer_Radio.CheckedChanged
        ' Forces the pair to be exclusive. Setting a button to a value it already has raises no
        ' event, and the other handler ignores its unchecked state, so the handlers do not loop.
        If sender.Checked Then
            CheckTool_Pointer_Radio.Checked = True
            CheckTool_Pen_Radio.Checked = False
        End If
    End Sub

    'V7.0.0.4:基本ポインターを選択できるように修正
    Private Sub CheckTool_Pen_RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckTool_Pen_Radio.CheckedChanged
        If sender.Checked Then
            CheckTool_Pointer_Radio.Checked = False
            CheckTool_Pen_Radio.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the plotter is prepared and the pen-setup string has been sent. On
    ''' False the form has already been closed, and callers exit at once.
    ''' </summary>
    Private Function FirstCheck() As Boolean
        Dim lRet As Boolean
        Dim bChange As Boolean
        lRet = False
        fMoveFailed = False
        ' StartBlowerON is cleared so PlotPrep runs with it off; bChange puts it back whether or
        ' not preparation succeeds.
        If INIFileData.OutputSetting.StartBlowerON Then
            bChange = True
            INIFileData.OutputSetting.StartBlowerON = False
        Else
            bChange = False
        End If

        ' PlotPrep runs only on the first use; after that EfPlotterInitComp skips it.
        If Not EfPlotterInitComp Then
            If Not PlotPrep() Then
                If bChange Then INIFileData.OutputSetting.StartBlowerON = True
                ' The jump skips setting MoveFlag and the pen setup, so FirstCheck returns False.
                EobjSetProp.PlotFlag = False : _
                Me.Close() : GoTo FirstCheck
            End If
        End If

        If bChange Then INIFileData.OutputSetting.StartBlowerON = True
        MoveFlag = True

        'V6.0.0.2⑨:
        If CFGFileData.Config.TraceOutput Then
            ' With trace output on, the pointer option sends the TRACE setup and the pen option
            ' sends DRAW.
            If CheckTool_Pointer_Radio.Checked Then
                Call MakePenSetStr("TRACE")
            Else
                Call MakePenSetStr("DRAW")
            End If
        Else
            Call MakePenSetStr("DRAW")
        End If

        If Not PlotCtrl(EsComBuf) Then
            EobjSetProp.PlotFlag = False : _
            Me.Close()
        Else
            lRet = True
        End If
FirstCheck:
        Return lRet
    End Function

	''' <summary>
	''' The coordinates are passed ByRef but not changed here. Each move is sent first, then a
	''' separate pen-down command if fPenDown is set.
	''' </summary>
	Private Sub PenMove(ByRef movex As Single, ByRef movey As Single)
		If fMoveFailed Then Exit Sub
		Call MakeMoveRectStr(movex, movey, 1)
		If Not PlotCtrl(EsComBuf) Then
            fMoveFailed = True
            EobjSetProp.PlotFlag = False : _
            Me.Close() : Exit Sub
		End If
		If fPenDown Then
			' A pen-down failure closes the form but does not set fMoveFailed.
			If Not PlotCtrl(CFGFileData.Command.PENDOWN) Then
                EobjSetProp.PlotFlag = False : _
                Me.Close()
			End If
		End If
	End Sub

	Private Sub PenIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PenIcon.Click
		If fPenDown = False Then
			fPenDown = True
			DownIcon.Visible = True
			UpIcon.Visible = False
		Else
			fPenDown = False
			DownIcon.Visible = False
			UpIcon.Visible = True
		End If
	End Sub
	''' <summary>
	''' fPenDown is turned into a 1/0 flag so the whole rectangle, pen state included, goes out as
	''' one command.
	''' </summary>
	Private Sub AllArea(ByRef movex1 As Single, ByRef movey1 As Single, ByRef movex2 As Single, ByRef movey2 As Single)
		Dim PenDownFlag As Short
		If fPenDown Then
			PenDownFlag = 1
		Else
			PenDownFlag = 0
		End If
		Call MakeAllAreaStr(movex1, movey1, movex2, movey2, PenDownFlag)
		If Not PlotCtrl(EsComBuf) Then
            EobjSetProp.PlotFlag = False : _
            Me.Close()
		End If
	End Sub
End Class
