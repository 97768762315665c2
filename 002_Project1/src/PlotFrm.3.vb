' Partial WinForms form code for plotter output settings. A status check and a callback that may
' run off the UI thread show the toggle controls; Me.Invoke with setBtn carries each change to the
' UI thread. Speed and pressure fields are checked when focus leaves them: the text is truncated
' to the configured precision, clamped, and the last good value is kept as a fallback. Offset
' fields move the preview rectangle ShapeZukei, and option handlers keep their groups exclusive.
' The cut preview writes two command files through the Sending dialog, shows CutPreviewDialog and
' deletes the files; the steps share globals such as EfFile, ElPltFile and the MakeCutPreview
' flags.
Partial Friend Class PlotFrm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shows the caution message from resources with only an OK button; it fires on mouse press, so
	''' it opens before any click event.
	''' </summary>
	Private Sub CautionButton_PictureBox_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CautionButton_PictureBox.MouseDown
		MsgBox(My.Resources.str1349, MsgBoxStyle.OkOnly)
	End Sub
	
    ''' <summary>
    ''' Decides whether the toggle spin setting for entry Eizumenid in jele3 is on. It ends True
    ''' only when the menu check passes, GetLANSTAT succeeds, cutSet is 2 and TableExpand is
    ''' non-zero.
    ''' </summary>
    Private Sub ToggleCheck()
		
		
		' Cleared first so that every early exit and every failing branch below leaves the setting
		' off.
		jele3(Eizumenid).ToggleSetting = False
		' When the menu text equals resource str0714, the method stops here and the setting stays
		' False.
		If MDIForm1.toggle_setting_menu.Text = My.Resources.str0714 Then
			Exit Sub
		End If
		
		' The three status error flags are raised before GetLANSTAT runs; this method does not
		' read them afterward.
		StatusPortOpenErrFlag = True
		StatusGetErrFlag = True
		StatusGetEtcErrFlag = True
		
		If GetLANSTAT() = True Then
			
			'前回プロッタ状態を取得し、条件を満たせばトグル スピンの設定を有効にする
			If staData.cutSet = 2 Then
				' Example: cutSet 2 with TableExpand 0 leaves the setting False, and cutSet 3 with
				' TableExpand 1 does too.
				If staData.TableExpand <> 0 Then
					'トグル スピンの設定を有効
					jele3(Eizumenid).ToggleSetting = True
				End If
			End If
			
		Else 
			
			'トグル スピンの設定を無効
			jele3(Eizumenid).ToggleSetting = False
			
		End If
		
	End Sub

    ''' <summary>
    ''' Sets which toggle radio buttons are visible. Its Object parameter fits a callback signature,
    ''' and each change goes through Me.Invoke so the controls are touched only on the UI thread. In
    ''' every branch exactly one of the three buttons ends visible.
    ''' </summary>
    Private Sub TimerEvent(ByVal statee As Object)

        ' VB Or does not short-circuit, so GetLANSTAT is called on every run even when cutSet
        ' differs from 1300. The else branch is reached only when the status check fails and
        ' cutSet is exactly 1300.
        If GetLANSTAT() = True Or staData.cutSet <> 1300 Then
            ' toggleArea 0 shows Toggle_1 and toggleArea 1 shows Toggle_2; any other value, such
            ' as 2 or -1, shows Toggle_OFF.
            If staData.toggleArea = 0 Then
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_1, True)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_2, False)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_OFF, False)
            ElseIf staData.toggleArea = 1 Then
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_1, False)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_2, True)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_OFF, False)
            Else
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_1, False)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_2, False)
                Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_OFF, True)
            End If
        Else
            ' With the status check failing and cutSet 1300, only the OFF choice is offered,
            ' whatever toggleArea holds.
            Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_1, False)
            Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_2, False)
            Me.Invoke(New delegate_RadioButton(AddressOf setBtn), Toggle_OFF, True)
        End If

    End Sub

    Private Sub setText(ByVal txt As Label, ByVal str As String)
        '他スレッドからのコントロールプロパティ変更デリゲード用関数
        txt.Text = str
    End Sub

    ''' <summary>
    ''' Target of delegate_RadioButton in TimerEvent; despite the Boolean, it changes the button's
    ''' visibility, not its checked state.
    ''' </summary>
    Private Sub setBtn(ByVal btn As RadioButton, ByVal bool As Boolean)
        btn.Visible = bool
    End Sub

    ''' <summary>
    ''' Rewrites the caller's text in place through ByRef. Non-numeric text reverts to ReSetParam.
    ''' Numeric text is cut down to the precision set by PenSpeedParam.DecimalPoint and then clamped
    ''' to the speed limits converted to plotter units.
    ''' </summary>
    Private Sub CheckAllPenOutputSpeedParam(ByRef SpeedParamStr As String, ByVal ReSetParam As Single)
        Dim SpeedParam As Single

        '全送り速度入力チェック

        If IsNumeric(SpeedParamStr) = False Then
            ' The fallback is written unchanged, so it skips both the truncation and the clamp.
            SpeedParamStr = ReSetParam.ToString
            Exit Sub
        End If

        ' Under Japanese, full-width characters are narrowed so CDbl sees half-width digits.
        If AppLang = "JP" Then SpeedParamStr = StrConv(SpeedParamStr, VbStrConv.Narrow)
        ' Parsed through Double, then narrowed to Single for the arithmetic below.
        SpeedParam = CSng(CDbl(SpeedParamStr))

        ' Multiply, floor, divide truncates to the configured step: with DecimalPoint 10, "12.37"
        ' gives 123.7, then 123, then 12.3. Floor rounds negatives down, so -1.25 becomes -1.3.
        SpeedParam = SpeedParam * CFGFileData.Tool.PenSpeedParam.DecimalPoint
        SpeedParam = Math.Floor(SpeedParam)
        SpeedParam = SpeedParam / CFGFileData.Tool.PenSpeedParam.DecimalPoint

        '表示することを配慮

        '文字列化して保存している一時変数をスピードを入れる
        SpeedParamStr = SpeedParam.ToString

        ' The limits are converted with ChangeSpeedUnit_mmToPlotterUnit before comparing. An
        ' out-of-range value is replaced by the limit's own text, which is not truncated. If the
        ' converted maximum were 600, an input of 750 would become "600".
        If SpeedParam > CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MaxParam) Then
            SpeedParamStr = CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MaxParam).ToString
        ElseIf SpeedParam < CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MinParam) Then
            SpeedParamStr = CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MinParam).ToString
        End If

    End Sub
    ''' <summary>
    ''' Same steps as the speed check, using PenPressParam. Its MaxParam and MinParam are compared
    ''' directly, with no unit conversion.
    ''' </summary>
    Private Sub CheckAllPenOutputPressParam(ByRef PressParamStr As String, ByVal ReSetParam As Single)
        Dim PressParam As Single

        '押付力を正しくする
        If IsNumeric(PressParamStr) = False Then
            PressParamStr = ReSetParam.ToString
            Exit Sub
        End If

        If AppLang = "JP" Then PressParamStr = StrConv(PressParamStr, VbStrConv.Narrow)
        PressParam = CSng(CDbl(PressParamStr))

        PressParam = PressParam * CFGFileData.Tool.PenPressParam.DecimalPoint
        PressParam = Math.Floor(PressParam)
        PressParam = PressParam / CFGFileData.Tool.PenPressParam.DecimalPoint

        '表示することを配慮

        PressParamStr = PressParam.ToString

        ' Out-of-range pressure becomes the configured limit's text; a value inside the range
        ' keeps its truncated text.
        If PressParam > CFGFileData.Tool.PenPressParam.MaxParam Then
            PressParamStr = CFGFileData.Tool.PenPressParam.MaxParam.ToString
        ElseIf PressParam < CFGFileData.Tool.PenPressParam.MinParam Then
            PressParamStr = CFGFileData.Tool.PenPressParam.MinParam.ToString
        End If

    End Sub

    ''' <summary>
    ''' Uses the same PenSpeedParam precision and converted limits as the all-pen speed check, so
    ''' both speed fields accept the same values.
    ''' </summary>
    Private Sub CheckTraceOutputSpeedParam(ByRef SpeedParamStr As String, ByVal ReSetParam As Single)
        Dim SpeedParam As Single

        '全送り速度入力チェック

        If IsNumeric(SpeedParamStr) = False Then
            SpeedParamStr = ReSetParam.ToString
            Exit Sub
        End If

        If AppLang = "JP" Then SpeedParamStr = StrConv(SpeedParamStr, VbStrConv.Narrow)
        SpeedParam = CSng(CDbl(SpeedParamStr))

        SpeedParam = SpeedParam * CFGFileData.Tool.PenSpeedParam.DecimalPoint
        SpeedParam = Math.Floor(SpeedParam)
        SpeedParam = SpeedParam / CFGFileData.Tool.PenSpeedParam.DecimalPoint

        '表示することを配慮

        '文字列化して保存している一時変数をスピードを入れる
        SpeedParamStr = SpeedParam.ToString

        If SpeedParam > CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MaxParam) Then
            SpeedParamStr = CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MaxParam).ToString
        ElseIf SpeedParam < CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MinParam) Then
            SpeedParamStr = CondSet.ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.PenSpeedParam.MinParam).ToString
        End If

    End Sub

    ''' <summary>
    ''' Selects all text on entry. When a mouse button is down, the flag is set because the click
    ''' that follows would move the caret and drop the selection. Keyboard entry leaves the flag
    ''' clear.
    ''' </summary>
    Private Sub OffsetSettingY_Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetSettingY_Text.Enter
        OffsetSettingY_Text.SelectAll()

        If Control.MouseButtons = 0 Then
            Exit Sub
        End If

        bClickAllSelectFlag_Text1 = True

    End Sub

    ''' <summary>
    ''' Reselects once after a mouse entry and clears the flag, so later clicks in the same field
    ''' place the caret normally.
    ''' </summary>
    Private Sub OffsetSettingY_Text_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OffsetSettingY_Text.MouseDown
        If bClickAllSelectFlag_Text1 = True Then
            OffsetSettingY_Text.SelectAll()
            bClickAllSelectFlag_Text1 = False
        End If
    End Sub

    ''' <summary>
    ''' Same select-all pattern as the Y field, using bClickAllSelectFlag_Text2.
    ''' </summary>
    Private Sub OffsetSettingX_Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetSettingX_Text.Enter
        OffsetSettingX_Text.SelectAll()

        If Control.MouseButtons = 0 Then
            Exit Sub
        End If

        bClickAllSelectFlag_Text2 = True

    End Sub

    Private Sub OffsetSettingX_Text_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OffsetSettingX_Text.MouseDown
        If bClickAllSelectFlag_Text2 = True Then
            OffsetSettingX_Text.SelectAll()
            bClickAllSelectFlag_Text2 = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the preview rectangle when the X offset changes and nothing happens until the form
    ''' load flag is set. The left edge is rBairitu * (rectLeft + X). The top is ShapeAreaHeight -
    ''' height - rBairitu * (Bottom + Y), so a larger Y moves the shape up. Example: rBairitu 2,
    ''' rectLeft 10, X 5 gives left 30; ShapeAreaHeight 400, height 50, Bottom 20, Y 10 gives top
    ''' 290.
    ''' </summary>
    Private Sub OffsetSettingX_Text_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetSettingX_Text.TextChanged
        Dim OffsetValue As Single

        If fPlotFrm_LoadDone = False Then Exit Sub

        ' Text that fails to parse is not stored in ErXoffset and CheckOver is not run.
        If Single.TryParse(OffsetSettingX_Text.Text, OffsetValue) = False Then

            ' A lone minus sign or a trailing dot is treated as partial input, so the rectangle
            ' stays where it is.
            If OffsetSettingX_Text.Text = "-" Then Exit Sub
            If Microsoft.VisualBasic.Right(OffsetSettingX_Text.Text, 1) = "." Then Exit Sub
            ' Empty text draws the rectangle as if X were 0. Y is read with Val, which takes the
            ' text's leading number, or 0 when there is none.
            If OffsetSettingX_Text.Text = "" Then
                ShapeZukei.SetBounds(CInt(rBairitu * EtMaxDataArea.rectLeft), _
                                    CInt(ShapeAreaHeight - ShapeZukei.Height - rBairitu * _
                                    (EtMaxDataArea.Bottom + CSng(Val(OffsetSettingY_Text.Text)))), _
                                    ShapeZukei.Width, ShapeZukei.Height)

                Exit Sub
            End If

            Exit Sub
        End If

        'オフセットXに代入
        ErXoffset = OffsetValue

        '四角を表示
        ShapeZukei.SetBounds(CInt(rBairitu * (EtMaxDataArea.rectLeft + OffsetValue)), _
                            CInt(ShapeAreaHeight - ShapeZukei.Height - rBairitu * _
                             (EtMaxDataArea.Bottom + CSng(Val(OffsetSettingY_Text.Text)))), _
                            ShapeZukei.Width, ShapeZukei.Height)

        'オーバーの赤四角を表示
        CheckOver()

    End Sub
    ''' <summary>
    ''' Mirror of the X handler. A valid Y goes to ErYoffset, the X text is read with Val, and empty
    ''' Y text draws the rectangle at zero Y offset.
    ''' </summary>
    Private Sub OffsetSettingY_Text_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetSettingY_Text.TextChanged
        Dim OffsetValue As Single

        If fPlotFrm_LoadDone = False Then Exit Sub

        If Single.TryParse(OffsetSettingY_Text.Text, OffsetValue) = False Then

            If OffsetSettingY_Text.Text = "-" Then Exit Sub
            If Microsoft.VisualBasic.Right(OffsetSettingY_Text.Text, 1) = "." Then Exit Sub
            If OffsetSettingY_Text.Text = "" Then
                ShapeZukei.SetBounds(CInt(rBairitu * (EtMaxDataArea.rectLeft + CSng(Val(OffsetSettingX_Text.Text)))), _
                                   CInt(ShapeAreaHeight - ShapeZukei.Height - rBairitu * EtMaxDataArea.Bottom), _
                                   ShapeZukei.Width, ShapeZukei.Height)
                Exit Sub
            End If

            Exit Sub
        End If

        'オフセットYに代入
        ErYoffset = OffsetValue

        '四角を表示
        ShapeZukei.SetBounds(CInt(rBairitu * (EtMaxDataArea.rectLeft + CSng(Val(OffsetSettingX_Text.Text)))), _
                            CInt(ShapeAreaHeight - ShapeZukei.Height - rBairitu * _
                             (EtMaxDataArea.Bottom + OffsetValue)), _
                            ShapeZukei.Width, ShapeZukei.Height)

        'オーバーの赤四角を表示
        CheckOver()

    End Sub

    ''' <summary>
    ''' Keeps the two direction checks exclusive; unchecking one leaves the other alone, so both can
    ''' be clear.
    ''' </summary>
    Private Sub ReverseCutDirectionX_OptionCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseCutDirectionX_Option.CheckedChanged
        If ReverseCutDirectionX_Option.Checked = True Then
            ReverseCutDirectionY_Option.Checked = False
        End If
    End Sub

    Private Sub ReverseCutDirectionY_OptionCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseCutDirectionY_Option.CheckedChanged
        If ReverseCutDirectionY_Option.Checked = True Then
            ReverseCutDirectionX_Option.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Multi copy shows the copy-count controls, the after-search frame and its four options; the
    ''' Single handler hides the same set, so the set's visibility follows the last checked type.
    ''' </summary>
    Private Sub TomboCopyTypeMulti_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboCopyTypeMulti_Option.CheckedChanged
        If TomboCopyTypeMulti_Option.Checked = True Then
            TomboCopyTypeSingle_Option.Checked = False

            TomboCopyCountX_Image.Visible = True
            TomboCopyCountY_UpDown.Visible = True
            TomboCopyCountY_Image.Visible = True

            TomboSearchPosAfter_Frame.Visible = True

            TomboSearchPosAfter1_Option.Visible = True
            TomboSearchPosAfter2_Option.Visible = True
            TomboSearchPosAfter3_Option.Visible = True
            TomboSearchPosAfter4_Option.Visible = True
        End If
    End Sub

    Private Sub TomboCopyTypeSingle_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboCopyTypeSingle_Option.CheckedChanged
        If TomboCopyTypeSingle_Option.Checked = True Then
            TomboCopyTypeMulti_Option.Checked = False

            TomboCopyCountX_Image.Visible = False
            TomboCopyCountY_UpDown.Visible = False
            TomboCopyCountY_Image.Visible = False

            TomboSearchPosAfter_Frame.Visible = False

            TomboSearchPosAfter1_Option.Visible = False
            TomboSearchPosAfter2_Option.Visible = False
            TomboSearchPosAfter3_Option.Visible = False
            TomboSearchPosAfter4_Option.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Makes the four first-search options exclusive. Clearing another option raises that option's
    ''' handler, which does nothing because its Checked test fails, so the chain stops there.
    ''' </summary>
    Private Sub TomboSearchPosFirst1_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosFirst1_Option.CheckedChanged
        If TomboSearchPosFirst1_Option.Checked = True Then
            TomboSearchPosFirst1_Option.Checked = True
            TomboSearchPosFirst2_Option.Checked = False
            TomboSearchPosFirst3_Option.Checked = False
            TomboSearchPosFirst4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosFirst2_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosFirst2_Option.CheckedChanged
        If TomboSearchPosFirst2_Option.Checked = True Then
            TomboSearchPosFirst1_Option.Checked = False
            TomboSearchPosFirst2_Option.Checked = True
            TomboSearchPosFirst3_Option.Checked = False
            TomboSearchPosFirst4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosFirst3_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosFirst3_Option.CheckedChanged
        If TomboSearchPosFirst3_Option.Checked = True Then
            TomboSearchPosFirst1_Option.Checked = False
            TomboSearchPosFirst2_Option.Checked = False
            TomboSearchPosFirst3_Option.Checked = True
            TomboSearchPosFirst4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosFirst4_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosFirst4_Option.CheckedChanged
        If TomboSearchPosFirst4_Option.Checked = True Then
            TomboSearchPosFirst1_Option.Checked = False
            TomboSearchPosFirst2_Option.Checked = False
            TomboSearchPosFirst3_Option.Checked = False
            TomboSearchPosFirst4_Option.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same exclusivity rule for the four after-search options.
    ''' </summary>
    Private Sub TomboSearchPosAfter1_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosAfter1_Option.CheckedChanged
        If TomboSearchPosAfter1_Option.Checked = True Then
            TomboSearchPosAfter1_Option.Checked = True
            TomboSearchPosAfter2_Option.Checked = False
            TomboSearchPosAfter3_Option.Checked = False
            TomboSearchPosAfter4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosAfter2_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosAfter2_Option.CheckedChanged
        If TomboSearchPosAfter2_Option.Checked = True Then
            TomboSearchPosAfter1_Option.Checked = False
            TomboSearchPosAfter2_Option.Checked = True
            TomboSearchPosAfter3_Option.Checked = False
            TomboSearchPosAfter4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosAfter3_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosAfter3_Option.CheckedChanged
        If TomboSearchPosAfter3_Option.Checked = True Then
            TomboSearchPosAfter1_Option.Checked = False
            TomboSearchPosAfter2_Option.Checked = False
            TomboSearchPosAfter3_Option.Checked = True
            TomboSearchPosAfter4_Option.Checked = False
        End If
    End Sub
    Private Sub TomboSearchPosAfter4_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboSearchPosAfter4_Option.CheckedChanged
        If TomboSearchPosAfter4_Option.Checked = True Then
            TomboSearchPosAfter1_Option.Checked = False
            TomboSearchPosAfter2_Option.Checked = False
            TomboSearchPosAfter3_Option.Checked = False
            TomboSearchPosAfter4_Option.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the speed and pressure controls to match the check box.
    ''' </summary>
    Private Sub AllPenOutput_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPenOutput_Check.CheckedChanged
        Call AllPenOutputItemEnable(AllPenOutput_Check.Checked)
    End Sub

    ''' <summary>
    ''' Runs on Leave, not on each keystroke. After the check, the corrected text is stored through
    ''' Val as the fallback for the next invalid entry. For example, with DecimalPoint 10, entering
    ''' "12.37" leaves "12.3" and stores 12.3.
    ''' </summary>
    Private Sub AllPenOutputSpeed_Text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPenOutputSpeed_Text.Leave
        Call CheckAllPenOutputSpeedParam(AllPenOutputSpeed_Text.Text, AllPenOutputSpeedOld)
        AllPenOutputSpeedOld = Val(AllPenOutputSpeed_Text.Text)
    End Sub

    ''' <summary>
    ''' Pressure counterpart: validated on Leave, and its result becomes the new fallback.
    ''' </summary>
    Private Sub AllPenOutputPress_Text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPenOutputPress_Text.Leave
        Call CheckAllPenOutputPressParam(AllPenOutputPress_Text.Text, AllPenOutputPressOld)
        AllPenOutputPressOld = Val(AllPenOutputPress_Text.Text)
    End Sub

    ''' <summary>
    ''' Trace speed counterpart, with the same fallback update.
    ''' </summary>
    Private Sub TraceOutputSpeed_Text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TraceOutputSpeed_Text.Leave
        Call CheckTraceOutputSpeedParam(TraceOutputSpeed_Text.Text, TraceOutputSpeedOld)
        TraceOutputSpeedOld = Val(TraceOutputSpeed_Text.Text)
    End Sub

    ''' <summary>
    ''' Enables or disables the end-head position items to match the check box.
    ''' </summary>
    Private Sub EndHeadLocate_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndHeadLocate_Check.CheckedChanged
        Call EndHeadLocateItemEnable(EndHeadLocate_Check.Checked)
    End Sub

    Private Sub TomboCopyOffsetX_UpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboCopyOffsetX_UpDown.ValueChanged
    End Sub

    Private Sub TomboCopyOffsetY_UpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TomboCopyOffsetY_UpDown.ValueChanged
    End Sub

    ''' <summary>
    ''' Builds a cut preview in two passes through the Sending dialog. The first pass writes the
    ''' preview setting commands and the second writes the original commands, each to its own file
    ''' in the document folder. The second pass runs only if the first was not cancelled.
    ''' CutPreviewDialog then gets both paths, and both files are deleted afterwards whether or not
    ''' the preview was shown.
    ''' </summary>
    Private Sub CutPreview_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutPreview_Button.Click
        INISettingSave()

        Dim efFile_old As Boolean

        '現在のDOCファイルパスを取得
        Dim DocFolderPath As String

        ' The trailing backslash is trimmed so that the names joined below get exactly one
        ' separator: "C:\Docs\" becomes "C:\Docs".
        DocFolderPath = EsMyDocFolder

        '末尾が\ならカット
        If Microsoft.VisualBasic.Right(DocFolderPath, 1) = "\" Then
            DocFolderPath = Microsoft.VisualBasic.Left(DocFolderPath, Len(DocFolderPath) - 1)
        End If

        'プレビュー設定コマンドファイルパスを作成
        Dim PlotCommandFilePath As String = DocFolderPath + "\CutPreviewPlotCommandFile.CFG"
        'プレビュー元コマンドファイルパスを作成
        Dim OriginalCommandFilePath As String = DocFolderPath + "\CutPreviewOriginalCommandFile.CFG"

        '値初期化
        EditCutPreviewData.CutPreviewMillingData = False
        ' Preview data starts with milling off and UseOut on before any command generation.
        EditCutPreviewData.CutPreviewMillingUseOut = True

        'プレビュー設定コマンドファイルを作成
        'プレビュー設定コマンドを作成

        'EGU制御用XYデータファイル作成
        efFile_old = EfFile
        ' EfFile is forced True so sending goes to a file; the caller's value is saved and
        ' restored after both passes.
        EfFile = True

        '------------------------------
        'プレビュー設定コマンドファイル作成
        Dim CutPreviewPlotCommandFilePltFile As Integer
        Dim CutpreviewOriginalCommandFilePltFile As Integer

        ' If an earlier cancel or error is pending, no files are generated, and the clean-up below
        ' still runs.
        If EfCancel = False And Err.Number = 0 Then

            'EGU制御用XYデータファイル作成 --------------------------------------------

            ''プレビュー設定コマンド作成
            MakeCutPreviewOriginalCommand = False
            MakeCutPreviewCommand = True    'プレビュー設定コマンドの作成

            '出力ファイルをオープン
            If EfFile = True Then

                ' Changes to the drive letter taken from the path's first character and to the
                ' document folder before opening the file.
                ChDrive(Microsoft.VisualBasic.Left(PlotCommandFilePath, 1))
                ChDir(DocFolderPath)


                ' FreeFile supplies an unused file number. It is kept in ElPltFile, which the
                ' FileClose below uses.
                ElPltFile = FreeFile()
                CutPreviewPlotCommandFilePltFile = ElPltFile
                FileOpen(ElPltFile, PlotCommandFilePath, OpenMode.Output)


                'プロセスを出力ファイル生成に設定
                EobjSetProp.SendProcess = "FileOut"
            End If

            '送信処理を実行
            Sending.ShowDialog()

            ''ファイル閉じる(エラーが生じた場合でも終了処理とする)
            If EfFile = True Then

                '終了処理
                PlotCtrl(CFGFileData.Command.ENDCommand)
                ' The END command is written just before the file is closed, so each command file
                ' ends with it; any open font file is closed too.
                FileClose(ElPltFile)
                If EfFontFileOpen = True Then
                    FontFileClose()
                End If

                ' Restores the current drive and folder to the application directory.
                ChDrive(Microsoft.VisualBasic.Left(My.Application.Info.DirectoryPath, 1))
                ChDir(My.Application.Info.DirectoryPath)

            End If

            ' Disposed after each pass. The VB default form instance is recreated on next access,
            ' so the second ShowDialog gets a fresh dialog.
            Sending.Dispose()

            'プレビュー設定コマンドファイル作成終了 --------------------------------------
            '----------------------------------------------------------------------------

            If EfPlotCancel = False Then

                'プレビュー元コマンドファイル作成 ----------------------------------------------
                '----------------------------------------------------------------------------

                MakeCutPreviewOriginalCommand = True

                '出力ファイルをオープン
                If EfFile = True Then

                    ' Second pass: same open, send and close steps, writing to the original
                    ' command file with MakeCutPreviewOriginalCommand set True.
                    ChDrive(Microsoft.VisualBasic.Left(OriginalCommandFilePath, 1))
                    ChDir(DocFolderPath)

                    ElPltFile = FreeFile()
                    CutpreviewOriginalCommandFilePltFile = ElPltFile
                    FileOpen(ElPltFile, OriginalCommandFilePath, OpenMode.Output)

                    'プロセスを出力ファイル生成に設定
                    EobjSetProp.SendProcess = "FileOut"
                End If

                '送信処理を実行
                Sending.ShowDialog()

                ''ファイル閉じる(エラーが生じた場合でも終了処理とする)
                If EfFile = True Then

                    '終了処理
                    PlotCtrl(CFGFileData.Command.ENDCommand)
                    FileClose(ElPltFile)
                    If EfFontFileOpen = True Then
                        FontFileClose()
                    End If

                    ChDrive(Microsoft.VisualBasic.Left(My.Application.Info.DirectoryPath, 1))
                    ChDir(My.Application.Info.DirectoryPath)

                End If

                Sending.Dispose()

            End If

        End If

        ' Both generation flags and EfFile are reset on every path, including cancel and error, so
        ' later normal output is not diverted to files.
        MakeCutPreviewOriginalCommand = False
        MakeCutPreviewCommand = False
        EfFile = efFile_old

        '切断プレビューダイアログを表示
        If EfPlotCancel = False Then
            ' The paths are set before ShowDialog so the dialog can read both files.
            CutPreviewDialog.PlotCommandFilePath_CutPreviewDialog = PlotCommandFilePath
            CutPreviewDialog.OriginalCommandFilePath_CutPreviewDialog = OriginalCommandFilePath
            CutPreviewDialog.ShowDialog()
            CutPreviewDialog.Dispose()
        End If
        '設定ファイル削除
        If Dir(PlotCommandFilePath) <> Nothing Then
            ' Dir returns an empty string for a missing file, and VB string comparison treats
            ' Nothing as empty, so Kill runs only for files that exist.
            Kill(PlotCommandFilePath)
        End If
        If Dir(OriginalCommandFilePath) <> Nothing Then
            Kill(OriginalCommandFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Makes the four edge-detection options exclusive, using the same self-limiting pattern as the
    ''' search-position groups.
    ''' </summary>
    Private Sub EdgeDetection_Way1_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeDetection_Way1_Option.CheckedChanged
        If EdgeDetection_Way1_Option.Checked = True Then
            EdgeDetection_Way1_Option.Checked = True
            EdgeDetection_Way2_Option.Checked = False
            EdgeDetection_Way3_Option.Checked = False
            EdgeDetection_Way4_Option.Checked = False
        End If
    End Sub
    Private Sub EdgeDetection_Way2_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeDetection_Way2_Option.CheckedChanged
        If EdgeDetection_Way2_Option.Checked = True Then
            EdgeDetection_Way1_Option.Checked = False
            EdgeDetection_Way2_Option.Checked = True
            EdgeDetection_Way3_Option.Checked = False
            EdgeDetection_Way4_Option.Checked = False
        End If
    End Sub
    Private Sub EdgeDetection_Way3_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeDetection_Way3_Option.CheckedChanged
        If EdgeDetection_Way3_Option.Checked = True Then
            EdgeDetection_Way1_Option.Checked = False
            EdgeDetection_Way2_Option.Checked = False
            EdgeDetection_Way3_Option.Checked = True
            EdgeDetection_Way4_Option.Checked = False
        End If
    End Sub
    Private Sub EdgeDetection_Way4_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeDetection_Way4_Option.CheckedChanged
        If EdgeDetection_Way4_Option.Checked = True Then
            EdgeDetection_Way1_Option.Checked = False
            EdgeDetection_Way2_Option.Checked = False
            EdgeDetection_Way3_Option.Checked = False
            EdgeDetection_Way4_Option.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Sets trace mode, then reuses the normal output click handler with the same sender and
    ''' arguments.
    ''' </summary>
    Private Sub TraceOutput_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TraceOutput_Button.Click
        TraceOutputMode = True
        Output_Button_Click(sender, e)
    End Sub

    Private Sub EdgeDetection_Way_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeDetection_Way_Label.Click

    End Sub

    ''' <summary>
    ''' Keeps the two flute direction buttons exclusive; unchecking one does not check the other.
    ''' </summary>
    Private Sub FluteDirectionH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FluteDirectionH_button.CheckedChanged
        If FluteDirectionH_button.Checked = True Then
            FluteDirectionV_button.Checked = False
        End If
    End Sub

    Private Sub FluteDirectionV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FluteDirectionV_button.CheckedChanged
        If FluteDirectionV_button.Checked = True Then
            FluteDirectionH_button.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Each speed and pressure control is disabled and also given explicit colors: gray text and a
    ''' light gray box when off, system text and window colors when on.
    ''' </summary>
    Private Sub AllPenOutputItemEnable(ByVal SetEnable As Boolean)

        '全ペンパラメタ設定選択の有無にて、関連するコントロールを有効無効とする
        'SetEnable : True = 全ペンパラメタを設定する
        '          : False = 全ペンパラメタを設定しない

        If SetEnable = True Then

            'パラメタ送り速度/押付力項目　有効化

            Me.AllPenOutputSpeed_Label.Enabled = True
            Me.AllPenOutputSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
            Me.AllPenOutputSpeed_Text.Enabled = True
            Me.AllPenOutputSpeed_Text.BackColor = System.Drawing.SystemColors.Window
            Me.AllPenOutputSpeedUnit_Label.Enabled = True
            Me.AllPenOutputSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            Me.AllPenOutputPress_Label.Enabled = True
            Me.AllPenOutputPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
            Me.AllPenOutputPress_Text.Enabled = True
            Me.AllPenOutputPress_Text.BackColor = System.Drawing.SystemColors.Window
            Me.AllPenOutputPressUnit_Label.Enabled = True
            Me.AllPenOutputPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText

        Else

            'パラメタ送り速度/押付力項目　無効化

            Me.AllPenOutputSpeed_Label.Enabled = False
            Me.AllPenOutputSpeed_Label.ForeColor = System.Drawing.Color.Gray
            Me.AllPenOutputSpeed_Text.Enabled = False
            Me.AllPenOutputSpeed_Text.BackColor = System.Drawing.Color.LightGray
            Me.AllPenOutputSpeedUnit_Label.Enabled = False
            Me.AllPenOutputSpeedUnit_Label.ForeColor = System.Drawing.Color.Gray
            Me.AllPenOutputPress_Label.Enabled = False
            Me.AllPenOutputPress_Label.ForeColor = System.Drawing.Color.Gray
            Me.AllPenOutputPress_Text.Enabled = False
            Me.AllPenOutputPress_Text.BackColor = System.Drawing.Color.LightGray
            Me.AllPenOutputPressUnit_Label.Enabled = False
            Me.AllPenOutputPressUnit_Label.ForeColor = System.Drawing.Color.Gray

        End If

    End Sub


End Class
