''' <summary>
''' Shows a cut preview of tool paths loaded from a plot command file and an original command file.
''' Each path is drawn into a bitmap with optional overlays: original baseline, head-move lines,
''' start and end marks, cut order numbers, direction colors and arrows, tool position and VCut
''' marks. Load reads the display options from M_main.INIFileData, loads both files through
''' EditCutPreviewData in an order chosen by its milling flags, and draws the preview fully played;
''' FormClosed writes the checkbox states back. Playback state is nowPaintPoint, which the timer,
''' track bar, play, rewind and terminate controls move and which PaintPreviewPicture uses to limit
''' how many segments it draws. Checkbox and color swatch handlers update their swatch and repaint,
''' and PaintVCutSamplePicture draws the small legend images next to the VCut labels.
''' </summary>
Public Class CutPreviewDialog
    '//////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////
    'CUTプレビュー画面
    '//////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////

    Public PlotCommandFilePath_CutPreviewDialog As String           'プロット指令ファイルパス
    ''' <summary>
    ''' Assigned the same way by the caller; Load reads it in the EXPORT call.
    ''' </summary>
    Public OriginalCommandFilePath_CutPreviewDialog As String       'オリジナル指令ファイルパス

    '#Region "CUT処理画面変数"
    Private nowPaintPoint As Integer                                  '現在表示している座標点数
    ''' <summary>
    ''' True while stopped, with the start icon showing; False while the timer plays. The mouse
    ''' handlers read it to pick between the start and stop icons.
    ''' </summary>
    Private PlayButtonMode As Boolean 'PlayボタンからStopボタンへ変わるモード
    '#End Region

    Private Const kEndMarkSize As Short = 4                         'エンドマークの大きさ
    ''' <summary>
    ''' Side in pixels of the start mark square, centred on each path's first point.
    ''' </summary>
    Private Const kStartMarkSize As Short = 6                       'スタートマークの大きさ 
    ''' <summary>
    ''' Side in pixels of the tool position square, centred on the last drawn point when playback
    ''' stops inside a path.
    ''' </summary>
    Private Const kToolMarkSize As Short = 8                        'ツール位置の大きさ
    ''' <summary>
    ''' Point size of the path number labels drawn above each path's first point.
    ''' </summary>
    Private Const kCutOrderFontSize As Short = 9                    'カット順表示文字フォントの大きさ

    ''' <summary>
    ''' Path length in pixels that must accumulate before the next direction arrow. It is also the
    ''' divisor that maps CutPreviewAllPointCount onto the 0..100 track bar: 500 points give 5
    ''' points per track bar step.
    ''' </summary>
    Private Const kArrowInterval As Double = 100                    '矢印の間隔
    ''' <summary>
    ''' Spacing in pixels between VCut marks along a path, and the x step between the marks in the
    ''' legend samples.
    ''' </summary>
    Private Const kVCutInterval As Double = 10                     'VCut仮想線・矢印の間隔
    ''' <summary>
    ''' 45 degrees in radians; each VCut mark is two strokes, the backward segment vector rotated by
    ''' plus and minus this angle.
    ''' </summary>
    Private Const dVCAngle As Double = 45.0 * Math.PI / 180.0       'VCutサンプルの下辺・斜めの線の角度
    ''' <summary>
    ''' 135 degrees in radians, used the same way for the second mark that double-sided VCut (type
    ''' 3) draws at the segment start.
    ''' </summary>
    Private Const dVCDoubleAngle As Double = 135.0 * Math.PI / 180.0      'VCutサンプルのダブルの場合の2本目の斜めの線の角度
    ''' <summary>
    ''' Length in pixels of the scaled segment vector, which is both the sideways offset of a VCut
    ''' mark from the path and the length of each of its strokes.
    ''' </summary>
    Private Const kWingSize As Double = 5.0                         'VCutサンプルの幅

    Private Const max_previewspeed As Single = 10.0F
    Private Const max_interval As Single = 250.0F
    Private Const min_interval As Single = 1.0F
    ''' <summary>
    ''' Slope of the linear map from the play speed value to the timer interval in milliseconds:
    ''' speed 1 gives 250, speed 10 gives 1, and speed 5 gives 139.33, about 139 once it is stored
    ''' in the timer's Integer Interval.
    ''' </summary>
    Private Const intervalTransition As Single = -27.666666F
    ''' <summary>
    ''' Offset of the same map, so interval = speed × slope + offset, and a higher speed gives
    ''' shorter ticks.
    ''' </summary>
    Private Const intervalCorrection As Single = 277.66666F

    '//////////////////////////////////////////////////////////////////////////////////////////
    '#Region "画面制御関数"
    '//////////////////////////////////////////////////////////////////////////////////////////
    '　機能：Form_Load時の初期処理
    '//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutPreviewDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the saved options, fills the labels, loads both command files, then draws the
        ' preview fully played and prepares playback stopped. bRet carries the outcome of the file
        ' loads.
        Dim bRet As Boolean
        '初期設定を行います
        '//　チェック状態を設定します
        CutDirection_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.CutDirectionCheck
        ' Besides the swatches, this enables or disables the arrow checkbox, because arrows are
        ' drawn only while direction coloring is on.
        CutDirection_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.CutDirectionCheck)
        CutDirectionArrow_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.CutDirectionArrowCheck
        CutDirectionArrow_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.CutDirectionArrowCheck)
        StartPos_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.StartPosCheck
        StartPos_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.StartPosCheck)
        EndPos_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.EndPosCheck
        EndPos_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.EndPosCheck)
        HeadMove_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.HeadMoveCheck
        HeadMove_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.HeadMoveCheck)
        CutOrder_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.CutOrderCheck
        CutOrder_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.CutOrderCheck)
        ToolPos_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.ToolPosCheck
        ToolPos_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.ToolPosCheck)
        OriginalLine_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.OriginalLineCheck
        OriginalLine_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.OriginalLineCheck)

        '//　表示文字列を設定します
        Me.Text = My.Resources.str0923 'CUTプレビュー
        ViewSetting_GroupBox.Text = My.Resources.str0924 '表示設定
        CutDirection_CheckBox.Text = My.Resources.str0925 'カット方向色
        CCW_Label.Text = My.Resources.str0926 'CCW
        CW_Label.Text = My.Resources.str0927 'CW
        CutDirectionArrow_CheckBox.Text = My.Resources.str0928 'カット方向矢印
        StartPos_CheckBox.Text = My.Resources.str0929 '始点
        EndPos_CheckBox.Text = My.Resources.str0930 '終点
        HeadMove_CheckBox.Text = My.Resources.str0931 '空送り線
        CutOrder_CheckBox.Text = My.Resources.str0932 'カット順
        ToolPos_CheckBox.Text = My.Resources.str0933 '工具位置
        OriginalLine_CheckBox.Text = My.Resources.str0934 'オリジナルベースライン

        Simulation_GroupBox.Text = My.Resources.str0939 'シミュレーション
        PlaySpeed_Label.Text = My.Resources.str0940 'プレイ速度
        DialogClose_Button.Text = My.Resources.str1255 '閉じる

        '//　表示文字列を設定します
        If M_main.CFGFileData.Config.VCut = True Then
            '　チェック状態を設定します
            VCutLine_CheckBox.Checked = M_main.INIFileData.CutPreviewSetting.VCutLineCheck
            ' With VCut enabled in the configuration, the VCut option and its legend labels are
            ' set up; otherwise the branch below hides them.
            VCutLine_ParamEnabledSet(M_main.INIFileData.CutPreviewSetting.VCutLineCheck)
            '表示文字列を設定します
            Me.Text = My.Resources.str0923 'CUTプレビュー
            VCutLine_CheckBox.Text = My.Resources.str0935 'VCut線
            VCutSingleL_Label.Text = My.Resources.str0936 '片側別面沿い:左
            VCutSingleR_Label.Text = My.Resources.str0937 '片側別面沿い:右
            VCutDouble_Label.Text = My.Resources.str0938 '両側別面沿い
        Else
            ' Without VCut in the configuration, the checkbox, labels, swatch and right and double
            ' samples are hidden.
            VCutLine_CheckBox.Visible = False
            VCutSingleL_Label.Visible = False
            VCutSingleR_Label.Visible = False
            VCutDouble_Label.Visible = False
            VCutLine_PictureBox.Visible = False
            VCutSingleR_PictureBox.Visible = False
            VCutDouble_PictureBox.Visible = False
        End If

        ' The left single-side label and sample are hidden in both branches, so at most the right
        ' single-side and double samples are visible.
        VCutSingleL_Label.Visible = False
        VCutSingleL_PictureBox.Visible = False

        'PLAYボタンを設定します
        PlayButtonMode = True
        ' Starts stopped, showing the start icon.
        PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon

        '　VCutサンプル線を描画します
        If VCutLine_CheckBox.Checked = True Then
            ' Draws the legend samples for types 1, 2 and 3 into their picture boxes in the stored
            ' VCutLineColor.
            PaintVCutSamplePicture(1)
            PaintVCutSamplePicture(2)
            PaintVCutSamplePicture(3)
        End If

        'CUTプレビューのデータを読み込みます
        '///プレビューピクチャーのサイズを設定します
        EditCutPreviewData.CutPreviewSizeWidth = Preview_PictureBox.Width
        EditCutPreviewData.CutPreviewSizeHeight = Preview_PictureBox.Height
        '///座標リストをクリアします
        EditCutPreviewData.PlotPathElementList.Clear()

        '///CUTプレビューのデータを読み込みます
        If EditCutPreviewData.CutPreviewMillingData = True And EditCutPreviewData.CutPreviewMillingUseOut = False Then
            '//プロット指令ファイルを読み込みます
            bRet = EditCutPreviewData.CutCommandImportExport(PlotCommandFilePath_CutPreviewDialog, _
                                                CutCommandImportExportMode.IMPORT, False)
            '//オリジナルファイルを読み込みます
            If bRet = True Then
                ' The second file is read only if the first one loaded. In both branches the last
                ' argument is False for the file read first and True for the file read second.
                bRet = EditCutPreviewData.CutCommandImportExport(OriginalCommandFilePath_CutPreviewDialog, _
                       CutCommandImportExportMode.EXPORT, True)
            End If
        Else
            '//オリジナルファイルを読み込みます
            bRet = EditCutPreviewData.CutCommandImportExport(OriginalCommandFilePath_CutPreviewDialog, _
                                                  CutCommandImportExportMode.EXPORT, False)
            '//プロット指令ファイルを読み込みます
            If bRet = True Then
                ' In this branch the plot file is read second and its result is not assigned to
                ' bRet, so only the original file load decides the check below.
                EditCutPreviewData.CutCommandImportExport(PlotCommandFilePath_CutPreviewDialog, _
                       CutCommandImportExportMode.IMPORT, True)
            End If
        End If
        ' A failed load closes the form.
        If bRet = False Then
            Me.Close()
        End If
        ' If loading leaves no plot paths, the no-data message is shown and the form closes.
        If EditCutPreviewData.PlotPathElementList.Count = 0 Then
            MsgBox(My.Resources.str1144) 'データがありません
            Me.Close()
        End If

        '画面を描画します
        '　現在表示している座標点数
        nowPaintPoint = EditCutPreviewData.CutPreviewAllPointCount
        '　プレビュー画面を描画します
        PaintPreviewPicture()
        ' Default play speed 5, which the interval formula turns into about 139 ms per tick (5 ×
        ' -27.67 + 277.67).
        PlaySpeed_UpDown.Value = CDec(5)
        '//タイマーを設定します
        CutPreview_Timer.Interval = Convert.ToSingle(PlaySpeed_UpDown.Value) * intervalTransition + intervalCorrection '//プレイ速度の初期値設定
        ' The timer stays off until the play button is clicked; the preview opens fully drawn
        ' because nowPaintPoint was set to the total count above.
        CutPreview_Timer.Enabled = False

        ' The track bar runs 0..100 as a percentage of CutPreviewAllPointCount, and 100 matches
        ' the fully drawn state set above. The timer and the Scroll handler convert between the
        ' two scales.
        CutPreview_TrackBar.Minimum = 0
        CutPreview_TrackBar.Maximum = 100
        CutPreview_TrackBar.Value = 100
        CutPreview_TrackBar.TickFrequency = 10
        CutPreview_TrackBar.SmallChange = 1
        CutPreview_TrackBar.LargeChange = 10
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////
    '　機能：画面クローズイベント部
    '//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub fhview_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'タイマーを停止します
        CutPreview_Timer.Enabled = False

        'チェックボックスの状態をINIデータに保存します
        M_main.INIFileData.CutPreviewSetting.CutDirectionCheck = CutDirection_CheckBox.Checked
        ' Only the checkbox states are written back here; the swatch colors were already stored in
        ' INIFileData when each color click handler ran.
        M_main.INIFileData.CutPreviewSetting.CutDirectionArrowCheck = CutDirectionArrow_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.StartPosCheck = StartPos_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.EndPosCheck = EndPos_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.HeadMoveCheck = HeadMove_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.CutOrderCheck = CutOrder_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.ToolPosCheck = ToolPos_CheckBox.Checked
        M_main.INIFileData.CutPreviewSetting.OriginalLineCheck = OriginalLine_CheckBox.Checked
        ' Saved even when VCut is off in the configuration and the checkbox is hidden.
        M_main.INIFileData.CutPreviewSetting.VCutLineCheck = VCutLine_CheckBox.Checked
    End Sub
    '#End Region
    '///////////////////////////////////////////////////////////////////////////////
    '#Region "イベント関数"
    '///////////////////////////////////////////////////////////////////////////////
    Private Sub CutDirection_ParamEnabledSet(ByVal setEnabled As Boolean)
        ' On, the CCW and CW swatches show the stored INI colors, which are OLE color integers
        ' converted with ColorTranslator.FromOle. Off, they are greyed, and the arrow option is
        ' disabled and greyed too.
        If setEnabled = True Then
            CCW_Label.ForeColor = System.Drawing.SystemColors.ControlText
            CCW_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CCWColor)
            CW_Label.ForeColor = System.Drawing.SystemColors.ControlText
            CW_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CWColor)
            CutDirectionArrow_CheckBox.Enabled = True
            ' Once direction coloring is on, the arrow swatch follows the arrow checkbox's own
            ' state.
            CutDirectionArrow_ParamEnabledSet(CutDirectionArrow_CheckBox.Checked)
        Else
            CCW_Label.ForeColor = System.Drawing.Color.Gray
            CCW_PictureBox.BackColor = System.Drawing.Color.LightGray
            CW_Label.ForeColor = System.Drawing.Color.Gray
            CW_PictureBox.BackColor = System.Drawing.Color.LightGray
            CutDirectionArrow_CheckBox.Enabled = False
            CutDirectionArrow_ParamEnabledSet(False)
        End If
    End Sub

    Private Sub CutDirectionArrow_ParamEnabledSet(ByVal setEnabled As Boolean)
        ' Each ParamEnabledSet follows this rule: the swatch shows the stored INI color while its
        ' option is on and light grey while off. The color click handlers test the same checkbox
        ' before opening the color chooser.
        If setEnabled = True Then
            CutDirectionArrow_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CutDirectionArrowColor)
        Else
            CutDirectionArrow_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub StartPos_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            StartPos_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.StartPosColor)
        Else
            StartPos_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub EndPos_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            EndPos_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.EndPosColor)
        Else
            EndPos_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub HeadMove_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            HeadMove_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.HeadMoveColor)
        Else
            HeadMove_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub CutOrder_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            CutOrder_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CutOrderColor)
        Else
            CutOrder_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub ToolPos_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            ToolPos_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.ToolPosColor)
        Else
            ToolPos_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If

    End Sub

    Private Sub OriginalLine_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            OriginalLine_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.OriginalLineColor)
        Else
            OriginalLine_PictureBox.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub

    Private Sub VCutLine_ParamEnabledSet(ByVal setEnabled As Boolean)
        ' Besides the swatch, the VCut option redraws the three legend samples in the VCut color
        ' when on, or fills them light grey through type -1 when off.
        If setEnabled = True Then
            VCutLine_PictureBox.BackColor = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.VCutLineColor)
            PaintVCutSamplePicture(1)
            PaintVCutSamplePicture(2)
            PaintVCutSamplePicture(3)
        Else
            VCutLine_PictureBox.BackColor = System.Drawing.Color.LightGray
            PaintVCutSamplePicture(-1)
        End If
    End Sub


    ''' <summary>
    ''' Advances playback by two segments per tick, syncs the track bar and repaints. Past the end
    ''' it stops the timer, restores the start icon and clamps nowPaintPoint to the total.
    ''' </summary>
    Private Sub CutPreview_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutPreview_Timer.Tick
        Dim pointCount As Double
        ' The interval is recomputed on every tick, so a change of play speed takes effect during
        ' playback.
        CutPreview_Timer.Interval = Convert.ToSingle(PlaySpeed_UpDown.Value) * intervalTransition + intervalCorrection
        ' 表示座標点の点数を増加する
        nowPaintPoint = nowPaintPoint + 2
        ' Going past the total is the end of playback; the clamp keeps the track bar value below
        ' at most 100.
        If nowPaintPoint > EditCutPreviewData.CutPreviewAllPointCount Then
            CutPreview_Timer.Enabled = False
            PlayButtonMode = True
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon

            nowPaintPoint = EditCutPreviewData.CutPreviewAllPointCount
        End If
        ' Converts the position to a track bar percentage: with 500 points pointCount is 5, and
        ' position 250 gives 50. The Double result is rounded to an Integer on assignment.
        pointCount = EditCutPreviewData.CutPreviewAllPointCount / kArrowInterval
        ' Setting Value from code does not raise Scroll, so this does not feed back into
        ' CutPreview_TrackBar_Scroll.
        CutPreview_TrackBar.Value = nowPaintPoint / pointCount

        PaintPreviewPicture()
    End Sub

    ''' <summary>
    ''' Inverse of the timer mapping: the track bar value times one hundredth of the total gives the
    ''' position. With 250 points and value 37 that is 92.5, which is rounded to 92 when stored in
    ''' the Integer.
    ''' </summary>
    Private Sub CutPreview_TrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutPreview_TrackBar.Scroll
        Dim pointCount As Double
        pointCount = EditCutPreviewData.CutPreviewAllPointCount / kArrowInterval
        nowPaintPoint = pointCount * (CutPreview_TrackBar.Value)
        PaintPreviewPicture()
    End Sub


    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：プレビュー画面描画処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub PaintPreviewPicture()
        ' Every repaint builds a new bitmap the size of Preview_PictureBox, draws all enabled
        ' elements into it and swaps it in at the end. Path coordinates rx and ry are used
        ' directly as pixel positions.
        Dim previewPicture As New Bitmap(Preview_PictureBox.Width, Preview_PictureBox.Height)
        Dim g As Graphics = Graphics.FromImage(previewPicture)
        ' One pen and one brush are recolored for each element. The pen's end cap is switched to
        ' an arrow for direction arrows and set back to Flat afterwards.
        Dim setPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1)
        Dim setBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim setFont As New System.Drawing.Font("MS UI Gothic", kCutOrderFontSize)
        Dim pathCount, pointCount, pointNo As Integer
        Dim sPoint As New EditCutPreviewData.MgPOINTSingle
        Dim ePoint As New EditCutPreviewData.MgPOINTSingle
        Dim bPoint As New EditCutPreviewData.MgPOINTSingle
        Dim tPoint As New EditCutPreviewData.MgPOINTSingle
        Dim toolPoint As New EditCutPreviewData.MgPOINTSingle
        ' eiPoint0 is scratch for marks and head-move ends; eiPoint1 and eiPoint2 are the start
        ' and end of the segment being drawn.
        Dim eiPoint0, eiPoint1, eiPoint2 As New EditCutPreviewData.MgPOINTSingle
        ' Running count of segments drawn across all paths in this repaint, compared against
        ' nowPaintPoint to cut the drawing off at the playback position.
        Dim miniViewPoints As Integer
        Dim toolPaintFlag As Integer
        ' Running path length since the last direction arrow, restarted for each path.
        Dim paintArrowInterval As Double
        ' Running path length since the last VCut mark, restarted for each path.
        Dim paintVCutInterval As Double
        Dim arrowSize As Double
        Dim beforeColor As System.Drawing.Color
        ' spTemp holds the backward segment vector, and epTemp holds the same vector scaled to
        ' kWingSize.
        Dim spTemp, epTemp As EditCutPreviewData.MgPOINTSingle

        '//オリジナルベースラインを表示します
        If OriginalLine_CheckBox.Checked = True Then '#2010.5.1 ツールパスのラインに加えてオリジナルのベースラインも表示有り
            '//オリジナルベースラインを表示します
            setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.OriginalLineColor)
            ' The original baseline is drawn in full whatever the playback position, as
            ' consecutive point-to-point lines for each path; a one-point path becomes a
            ' zero-length line.
            For pathCount = 0 To EditCutPreviewData.OriginalPathElementList.Count - 1
                'ツールパスがない場合は次のパスへ進む
                If EditCutPreviewData.OriginalPathElementList.Item(pathCount).pPoint.Length < 1 Then
                    Continue For
                End If
                EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.OriginalPathElementList.Item(pathCount).pPoint(0), sPoint)
                If EditCutPreviewData.OriginalPathElementList.Item(pathCount).pPoint.Length = 1 Then    ' ponit to point
                    g.DrawLine(setPen, sPoint.rx, sPoint.ry, sPoint.rx, sPoint.ry)
                Else
                    For pointCount = 1 To EditCutPreviewData.OriginalPathElementList.Item(pathCount).pPoint.Length - 1 ' point to point
                        EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.OriginalPathElementList.Item(pathCount).pPoint(pointCount), ePoint)
                        g.DrawLine(setPen, sPoint.rx, sPoint.ry, ePoint.rx, ePoint.ry)
                        ' The next segment starts where this one ended.
                        sPoint = ePoint
                    Next
                End If
            Next
        End If

        '//カットパスを表示します
        toolPaintFlag = 0
        miniViewPoints = 0

        ' pointNo is the index of the last path drawn, used as the start of the next head-move
        ' line. It starts at 0 and is updated only when a path is actually drawn.
        pointNo = 0
        ' Cut paths are drawn in list order. Empty paths are skipped but still take a number in
        ' the cut order labels, which use the list index.
        For pathCount = 0 To EditCutPreviewData.PlotPathElementList.Count - 1
            'ツールパスがない場合
            If EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint.Length < 1 Then
                Continue For
            End If
            '//描画した座標点が現在より大きい場合は処理を終了する
            If miniViewPoints >= nowPaintPoint Then 'UPDATE 2010.5.13 MP渡し以降ではnowPaintPointの上限はCutPreview_PointListの座標数になっているはずであるため
                ' Reaching the playback position between paths stops the drawing here without a
                ' tool mark; the tool mark appears only when the limit is hit inside a path's
                ' segment loop. With nowPaintPoint 0, no cut path is drawn at all.
                Exit For
            End If
            ' Starting at 80 puts the first arrow on the segment that takes this path past 20
            ' pixels, because an arrow is drawn once the running length reaches kArrowInterval
            ' (100). Later arrows follow about every 100 pixels.
            paintArrowInterval = 80 '矢印の間隔
            ' VCut spacing restarts at 0, so a path's first VCut mark comes once about 10 pixels
            ' of it have been covered.
            paintVCutInterval = 0 'VCut仮想線の間隔
            '//始点終点をつなぐ線を描画する
            '//空送り線を描画する
            If HeadMove_CheckBox.Checked = True And pathCount > 0 Then
                '　空送り線色
                setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.HeadMoveColor)
                '//前のパスの終点と現在のパスの始点をつなぐ
                If EditCutPreviewData.PlotPathElementList.Item(pointNo).bClosed = True Then
                    ' For a closed previous path, its end is taken from index lCount - 2; for an
                    ' open one, from lCount - 1. The head-move line runs from there to this path's
                    ' first point.
                    EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pointNo).pPoint(EditCutPreviewData.PlotPathElementList.Item(pointNo).lCount - 2), eiPoint0)
                Else
                    EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pointNo).pPoint(EditCutPreviewData.PlotPathElementList.Item(pointNo).lCount - 1), eiPoint0)
                End If
                EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(0), eiPoint1) '//次のパスの始点座標
                g.DrawLine(setPen, eiPoint0.rx, eiPoint0.ry, eiPoint1.rx, eiPoint1.ry)
            End If

            '//始点を描画する
            If StartPos_CheckBox.Checked = True Then
                setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.StartPosColor)
                setBrush.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.StartPosColor)
                EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(0), eiPoint0)
                '//　始点マークの位置を調整します
                eiPoint0.rx = eiPoint0.rx - (kStartMarkSize / 2)
                ' Centres the 6-pixel square: a start point at (100, 50) is filled from (97, 47).
                eiPoint0.ry = eiPoint0.ry - (kStartMarkSize / 2)
                g.FillRectangle(setBrush, eiPoint0.rx, eiPoint0.ry, kStartMarkSize, kStartMarkSize)
            End If

            '//カット順を描画する
            If CutOrder_CheckBox.Checked = True Then
                '　カット順色
                setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CutOrderColor)
                setBrush.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CutOrderColor)
                '　文字列
                EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(0), eiPoint0)
                '　文字位置を調整します
                eiPoint0.rx = eiPoint0.rx - 0
                ' The path number, list index + 1, is drawn 10 pixels above the first point.
                eiPoint0.ry = eiPoint0.ry - 10
                g.DrawString((pathCount + 1).ToString, setFont, setBrush, eiPoint0.rx, eiPoint0.ry)
            End If

            '//ツールパスを描画する
            '/パス方向色の設定がCCW→黒  CW→赤で描画する
            If CutDirection_CheckBox.Checked = True Then
                ' With direction coloring on, paths start in the CCW color and switch to CW below
                ' only when closed with bDirection True. With it off, all cut lines are black.
                setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CCWColor)
            Else
                setPen.Color = System.Drawing.Color.Black
            End If

            EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(0), eiPoint1)
            If EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint.Length = 1 Then
                ' A single-point path is drawn as a zero-length line and does not add to
                ' miniViewPoints, so it never advances playback, and it gets no end mark.
                g.DrawLine(setPen, eiPoint1.rx, eiPoint1.ry, eiPoint1.rx, eiPoint1.ry)
                pointNo = pathCount
            Else
                '　始点座標を設定します

                'パス方向色の設定がONで対象パスがCW　の場合
                If CutDirection_CheckBox.Checked Then
                    If EditCutPreviewData.PlotPathElementList.Item(pathCount).bClosed = True And _
                     EditCutPreviewData.PlotPathElementList.Item(pathCount).bDirection = True Then
                        setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CWColor)
                    End If
                End If

                For pointCount = 1 To EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint.Length - 1
                    ' The playback limit is reached inside this path: the tool mark goes on the
                    ' last drawn point (an 8-pixel square shifted by 4) and the rest of the path
                    ' is skipped.
                    If miniViewPoints >= nowPaintPoint Then
                        If ToolPos_CheckBox.Checked = True Then '2010.2.5 ツールマークONの場合はカット位置を表示
                            beforeColor = setPen.Color 'ダミー
                            setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.ToolPosColor)
                            setBrush.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.ToolPosColor)
                            toolPoint.rx = eiPoint1.rx - (kToolMarkSize / 2)
                            toolPoint.ry = eiPoint1.ry - (kToolMarkSize / 2)
                            g.FillRectangle(setBrush, toolPoint.rx, toolPoint.ry, kToolMarkSize, kToolMarkSize)

                            ' Restores the path color. Setting EndCap to Flat also replaces any
                            ' arrowhead cap left on the pen.
                            setPen.Color = beforeColor
                            setPen.EndCap = System.Drawing.Drawing2D.LineCap.Flat
                        End If
                        Exit For
                    End If
                    '///次の点座標を取得します
                    EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(pointCount), eiPoint2) 'eiPoint1:前の点座標 eiPoint2:後の点座標
                    ' Arrows need both direction coloring and the arrow option; their spacing is
                    ' measured by segment length.
                    If CutDirection_CheckBox.Checked = True And CutDirectionArrow_CheckBox.Checked = True Then
                        '/２つの間の距離を算出する
                        arrowSize = (Math.Sqrt((Math.Pow(eiPoint1.rx - eiPoint2.rx, 2)) + (Math.Pow(eiPoint1.ry - eiPoint2.ry, 2))))
                        paintArrowInterval = paintArrowInterval + arrowSize
                        ' Worked case: with 30-pixel segments the running length reaches 110 on
                        ' the first segment, which draws an arrow and resets to 0; it then goes
                        ' 30, 60, 90, 120, so the next arrow lands on the fifth segment.
                        If paintArrowInterval >= kArrowInterval Then
                            beforeColor = setPen.Color 'ダミー
                            setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.CutDirectionArrowColor)
                            ' The segment is first drawn with an arrowhead cap in the arrow color.
                            ' The regular draw further down repaints the shaft in the path color
                            ' with a flat cap, which leaves only the head in the arrow color.
                            setPen.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(kEndMarkSize, kEndMarkSize)
                            g.DrawLine(setPen, eiPoint1.rx, eiPoint1.ry, eiPoint2.rx, eiPoint2.ry)
                            setPen.Color = beforeColor
                            setPen.EndCap = System.Drawing.Drawing2D.LineCap.Flat
                            paintArrowInterval = 0.0
                        End If
                    End If

                    'UPDATE 2010.4.7
                    If VCutLine_CheckBox.Checked = True And EditCutPreviewData.PlotPathElementList.Item(pathCount).sVCutType <> 0 Then
                        'VCut沿い線の場合はVCUT仮想点の座標を算出して描画
                        arrowSize = (Math.Sqrt((Math.Pow(eiPoint1.rx - eiPoint2.rx, 2)) + (Math.Pow(eiPoint1.ry - eiPoint2.ry, 2))))
                        ' VCut marks are drawn only for paths with a nonzero sVCutType while the
                        ' VCut option is on; the running length triggers a mark about every 10
                        ' pixels.
                        paintVCutInterval = paintVCutInterval + arrowSize

                        If paintVCutInterval >= kVCutInterval Then
                            beforeColor = setPen.Color 'ダミー
                            setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.VCutLineColor)

                            ' spTemp points from the segment end back to its start, and epTemp is
                            ' that vector scaled to 5 pixels. For p1 (0,0) and p2 (10,0): spTemp
                            ' is (-10,0) and epTemp is (-5,0).
                            spTemp.rx = eiPoint1.rx - eiPoint2.rx
                            spTemp.ry = eiPoint1.ry - eiPoint2.ry
                            epTemp.rx = spTemp.rx * kWingSize / arrowSize
                            epTemp.ry = spTemp.ry * kWingSize / arrowSize
                            ' Types 1 and 3 put the mark base 5 pixels to one side of the segment
                            ' end, using (-epTemp.ry, epTemp.rx); other types use the opposite
                            ' side. In the example, type 1 gives base (10,-5) and type 2 gives
                            ' (10,5).
                            If EditCutPreviewData.PlotPathElementList.Item(pathCount).sVCutType = 1 Or _
                               EditCutPreviewData.PlotPathElementList.Item(pathCount).sVCutType = 3 Then
                                'VCut沿い線の場合
                                bPoint.rx = eiPoint2.rx - epTemp.ry
                                bPoint.ry = eiPoint2.ry + epTemp.rx
                            Else
                                'VCut沿い線の場合
                                bPoint.rx = eiPoint2.rx + epTemp.ry
                                bPoint.ry = eiPoint2.ry - epTemp.rx
                            End If
                            ' The two strokes are epTemp rotated by +45 and -45 degrees from the
                            ' base, forming a V that opens back along the path. For base (10,-5)
                            ' they end near (6.46,-8.54) and (6.46,-1.46).
                            ePoint.rx = bPoint.rx + (Math.Cos((dVCAngle)) * epTemp.rx) - (Math.Sin((dVCAngle)) * epTemp.ry)
                            ePoint.ry = bPoint.ry + (Math.Sin((dVCAngle)) * epTemp.rx) + (Math.Cos((dVCAngle)) * epTemp.ry)
                            tPoint.rx = bPoint.rx + (Math.Cos((-dVCAngle)) * epTemp.rx) - (Math.Sin((-dVCAngle)) * epTemp.ry)
                            tPoint.ry = bPoint.ry + (Math.Sin((-dVCAngle)) * epTemp.rx) + (Math.Cos((-dVCAngle)) * epTemp.ry)
                            g.DrawLine(setPen, bPoint.rx, bPoint.ry, ePoint.rx, ePoint.ry)
                            g.DrawLine(setPen, bPoint.rx, bPoint.ry, tPoint.rx, tPoint.ry)
                            ' Double-sided VCut adds a second V at the segment start on the other
                            ' side, rotated ±135 degrees so it opens forward. For p1 (0,0) the
                            ' base is (0,5) and the strokes end near (3.54,1.46) and (3.54,8.54).
                            If EditCutPreviewData.PlotPathElementList.Item(pathCount).sVCutType = 3 Then
                                'VCUT点が両側沿いの場合
                                bPoint.rx = eiPoint1.rx + epTemp.ry
                                bPoint.ry = eiPoint1.ry - epTemp.rx
                                ePoint.rx = bPoint.rx + (Math.Cos((dVCDoubleAngle)) * epTemp.rx) - (Math.Sin((dVCDoubleAngle)) * epTemp.ry)
                                ePoint.ry = bPoint.ry + (Math.Sin((dVCDoubleAngle)) * epTemp.rx) + (Math.Cos((dVCDoubleAngle)) * epTemp.ry)
                                tPoint.rx = bPoint.rx + (Math.Cos((-dVCDoubleAngle)) * epTemp.rx) - (Math.Sin((-dVCDoubleAngle)) * epTemp.ry)
                                tPoint.ry = bPoint.ry + (Math.Sin((-dVCDoubleAngle)) * epTemp.rx) + (Math.Cos((-dVCDoubleAngle)) * epTemp.ry)
                                g.DrawLine(setPen, bPoint.rx, bPoint.ry, ePoint.rx, ePoint.ry)
                                g.DrawLine(setPen, bPoint.rx, bPoint.ry, tPoint.rx, tPoint.ry)
                            End If
                            setPen.Color = beforeColor
                            setPen.EndCap = System.Drawing.Drawing2D.LineCap.Flat
                            paintVCutInterval = 0.0
                        End If
                    End If

                    '///2点を結ぶ線を描画する
                    g.DrawLine(setPen, eiPoint1.rx, eiPoint1.ry, eiPoint2.rx, eiPoint2.ry)
                    eiPoint1 = eiPoint2
                    miniViewPoints = miniViewPoints + 1
                Next
                '//終点を描画する
                If EndPos_CheckBox.Checked = True Then
                    ' The end mark is drawn even if the loop above stopped early, so a partly
                    ' drawn path already shows its end. As for head-move lines, a closed path uses
                    ' index lCount - 2 as its end.
                    setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.EndPosColor)
                    setBrush.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.EndPosColor)
                    If EditCutPreviewData.PlotPathElementList.Item(pathCount).bClosed = True Then
                        EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(EditCutPreviewData.PlotPathElementList.Item(pathCount).lCount - 2), eiPoint0)
                    Else
                        EditCutPreviewData.CopyPointSingleData(EditCutPreviewData.PlotPathElementList.Item(pathCount).pPoint(EditCutPreviewData.PlotPathElementList.Item(pathCount).lCount - 1), eiPoint0)
                    End If
                    ' Centres the 4-pixel square by shifting it 2 pixels up and left.
                    eiPoint0.rx = eiPoint0.rx - (kEndMarkSize / 2)
                    eiPoint0.ry = eiPoint0.ry - (kEndMarkSize / 2)
                    g.FillRectangle(setBrush, eiPoint0.rx, eiPoint0.ry, kEndMarkSize, kEndMarkSize)
                End If
                ' Makes this path the start of the next head-move line.
                pointNo = pathCount
            End If
        Next
        'メモリーを解放します
        setPen.Dispose()
        setBrush.Dispose()
        setFont.Dispose()
        g.Dispose()

        ' The new bitmap is assigned before the old one is disposed, so the PictureBox never
        ' refers to a disposed image and earlier bitmaps are not kept across repaints.
        Dim oldPicture As Image = Preview_PictureBox.Image
        Preview_PictureBox.Image = previewPicture
        If oldPicture IsNot Nothing Then
            oldPicture.Dispose()
        End If
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：サンプルVCut線を作成する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub PaintVCutSamplePicture(ByVal VCutType As Short)

        ' All three legend images take their size from VCutSingleL_PictureBox. Type -1 fills one
        ' light grey bitmap shared by all three boxes. Types 1 and 2 draw a sample for the left
        ' and right boxes; any other value draws one for the double box.
        Dim sampleVCutPicture As New Bitmap(VCutSingleL_PictureBox.Width, VCutSingleL_PictureBox.Height)
        Dim g As Graphics = Graphics.FromImage(sampleVCutPicture)
        Dim setPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1)
        Dim setBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
        Dim paintVCutInterval As Double
        Dim VCutPoint1, VCutPoint2 As New EditCutPreviewData.MgPOINTSingle
        Dim bPoint As New EditCutPreviewData.MgPOINTSingle
        Dim ePoint As New EditCutPreviewData.MgPOINTSingle
        Dim tPoint As New EditCutPreviewData.MgPOINTSingle
        Dim spTemp, epTemp As EditCutPreviewData.MgPOINTSingle
        Dim paintVCutType As Short
        Dim vCount As Integer

        '仮想線の初期設定
        VCutPoint1.rx = 0
        ' Sample marks sit on the horizontal line y = 7 (kWingSize + 2). The first segment runs
        ' from x 0 to 5, and later ones step by kVCutInterval, 5..15 then 15..25, giving three
        ' marks.
        VCutPoint1.ry = kWingSize + 2
        VCutPoint2.rx = kWingSize
        VCutPoint2.ry = VCutPoint1.ry

        If VCutType = -1 Then

            '---------------------------------VCutタイプ表示部-------------------------------------------

            setBrush.Color = System.Drawing.Color.LightGray
            g.FillRectangle(setBrush, 0, 0, VCutSingleL_PictureBox.Width, VCutSingleL_PictureBox.Height)
            VCutSingleL_PictureBox.Image = sampleVCutPicture
            VCutSingleR_PictureBox.Image = sampleVCutPicture
            VCutDouble_PictureBox.Image = sampleVCutPicture
            'メモリーを解放します
            setPen.Dispose()
            setBrush.Dispose()
            g.Dispose()
            '---------------------------------VCutタイプ表示部-------------------------------------------
        Else

            paintVCutType = VCutType
            ' The background uses the brush's initial white.
            g.FillRectangle(setBrush, 0, 0, VCutSingleL_PictureBox.Width, VCutSingleL_PictureBox.Height)
            For vCount = 1 To 3
                ' Same mark geometry as in PaintPreviewPicture. On the first segment epTemp is
                ' (-5,0), so type 1 places its base at (5,2) above the line and type 2 at (5,12)
                ' below it.
                paintVCutInterval = Math.Sqrt((Math.Pow(VCutPoint1.rx - VCutPoint2.rx, 2)) + _
                                          (Math.Pow(VCutPoint1.ry - VCutPoint2.ry, 2)))
                '//線色と矢印の大きさを設定します
                setPen.Color = ColorTranslator.FromOle(M_main.INIFileData.CutPreviewSetting.VCutLineColor)
                spTemp.rx = VCutPoint1.rx - VCutPoint2.rx
                spTemp.ry = VCutPoint1.ry - VCutPoint2.ry
                epTemp.rx = spTemp.rx * kWingSize / paintVCutInterval
                epTemp.ry = spTemp.ry * kWingSize / paintVCutInterval
                'VCUT点を設定
                If paintVCutType = 1 Or _
                   paintVCutType = 3 Then
                    'VCut沿い線の場合
                    bPoint.rx = VCutPoint2.rx - epTemp.ry
                    bPoint.ry = VCutPoint2.ry + epTemp.rx
                Else
                    'VCut沿い線の場合
                    bPoint.rx = VCutPoint2.rx + epTemp.ry
                    bPoint.ry = VCutPoint2.ry - epTemp.rx
                End If
                ePoint.rx = bPoint.rx + (Math.Cos((dVCAngle)) * epTemp.rx) - (Math.Sin((dVCAngle)) * epTemp.ry)
                ePoint.ry = bPoint.ry + (Math.Sin((dVCAngle)) * epTemp.rx) + (Math.Cos((dVCAngle)) * epTemp.ry)
                tPoint.rx = bPoint.rx + (Math.Cos((-dVCAngle)) * epTemp.rx) - (Math.Sin((-dVCAngle)) * epTemp.ry)
                tPoint.ry = bPoint.ry + (Math.Sin((-dVCAngle)) * epTemp.rx) + (Math.Cos((-dVCAngle)) * epTemp.ry)
                g.DrawLine(setPen, bPoint.rx, bPoint.ry, ePoint.rx, ePoint.ry)
                g.DrawLine(setPen, bPoint.rx, bPoint.ry, tPoint.rx, tPoint.ry)
                ' The double sample skips its second V on the first segment, whose start is at the
                ' left edge x = 0.
                If paintVCutType = 3 And vCount <> 1 Then
                    'VCUT点が両側沿いの場合でpointが1以外の場合
                    bPoint.rx = VCutPoint1.rx + epTemp.ry
                    bPoint.ry = VCutPoint1.ry - epTemp.rx
                    ePoint.rx = bPoint.rx + (Math.Cos((dVCDoubleAngle)) * epTemp.rx) - (Math.Sin((dVCDoubleAngle)) * epTemp.ry)
                    ePoint.ry = bPoint.ry + (Math.Sin((dVCDoubleAngle)) * epTemp.rx) + (Math.Cos((dVCDoubleAngle)) * epTemp.ry)
                    tPoint.rx = bPoint.rx + (Math.Cos((-dVCDoubleAngle)) * epTemp.rx) - (Math.Sin((-dVCDoubleAngle)) * epTemp.ry)
                    tPoint.ry = bPoint.ry + (Math.Sin((-dVCDoubleAngle)) * epTemp.rx) + (Math.Cos((-dVCDoubleAngle)) * epTemp.ry)
                    g.DrawLine(setPen, bPoint.rx, bPoint.ry, ePoint.rx, ePoint.ry)
                    g.DrawLine(setPen, bPoint.rx, bPoint.ry, tPoint.rx, tPoint.ry)
                End If

                ' On every pass, the black reference line with a small arrowhead is redrawn across
                ' the full width at y = 7. Setting EndCap to Flat afterwards clears the arrowhead
                ' cap before the next pass's marks.
                setPen.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(2, 2)
                setPen.Color = System.Drawing.Color.Black
                g.DrawLine(setPen, 0, 7, VCutSingleL_PictureBox.Width, 7)
                setPen.EndCap = System.Drawing.Drawing2D.LineCap.Flat
                ' Moves the segment one step to the right for the next mark.
                VCutPoint1.rx = VCutPoint2.rx
                VCutPoint2.rx = VCutPoint2.rx + kVCutInterval
            Next
            ' Type 1 goes to the left box, type 2 to the right box, and any other value to the
            ' double box.
            If VCutType = 1 Then
                VCutSingleL_PictureBox.Image = sampleVCutPicture
            ElseIf VCutType = 2 Then
                VCutSingleR_PictureBox.Image = sampleVCutPicture
            Else
                VCutDouble_PictureBox.Image = sampleVCutPicture
            End If
            'メモリーを解放します
            setPen.Dispose()
            setBrush.Dispose()
            g.Dispose()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：カット方向色チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutDirection_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutDirection_CheckBox.CheckedChanged
        '　カット方向色各パラメータの設定状態を設定します
        CutDirection_ParamEnabledSet(CutDirection_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：カット方向矢印チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutDirectionArrow_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutDirectionArrow_CheckBox.CheckedChanged
        '　カット方向矢印各パラメータの設定状態を設定します
        CutDirectionArrow_ParamEnabledSet(CutDirectionArrow_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：始点チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub StartPos_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartPos_CheckBox.CheckedChanged
        '　始点各パラメータの設定状態を設定します
        StartPos_ParamEnabledSet(StartPos_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：終点チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub EndPos_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndPos_CheckBox.CheckedChanged
        '　終点各パラメータの設定状態を設定します
        EndPos_ParamEnabledSet(EndPos_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：空送り線チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub HeadMove_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeadMove_CheckBox.CheckedChanged
        '　空送り線各パラメータの設定状態を設定します
        HeadMove_ParamEnabledSet(HeadMove_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：カット順チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutOrder_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutOrder_CheckBox.CheckedChanged
        '　カット順各パラメータの設定状態を設定します
        CutOrder_ParamEnabledSet(CutOrder_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：工具位置チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ToolPos_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolPos_CheckBox.CheckedChanged
        '　工具位置各パラメータの設定状態を設定します
        ToolPos_ParamEnabledSet(ToolPos_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：オリジナルベースラインチェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub OriginalLine_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OriginalLine_CheckBox.CheckedChanged
        '　オリジナルベースラインパラメータの設定状態を設定します
        OriginalLine_ParamEnabledSet(OriginalLine_CheckBox.Checked)
        '　プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：VCut線チェックボックスクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub VCutLine_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VCutLine_CheckBox.CheckedChanged
        'VCut線パラメータの設定状態を設定します
        VCutLine_ParamEnabledSet(VCutLine_CheckBox.Checked)
        'プレビュー画面を描画します
        PaintPreviewPicture()
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：閉じるクリック時の処理
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub DialogClose_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialogClose_Button.Click
        ' Closing raises FormClosed, which stops the timer and saves the checkbox states.
        Me.Close()
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：CCWカラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CCW_PictureBox_Click(sender As Object, e As EventArgs) Handles CCW_PictureBox.Click
        ' A color can be changed only while its option is on, when the swatch is not grey. The
        ' current OLE color is passed to Edit_m.SetColorShow, and its return value is stored
        ' straight into INIFileData, shown on the swatch and used in the repaint.
        If CutDirection_CheckBox.Checked = True Then
            Dim CCWColor As Integer
            CCWColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.CCWColor)
            M_main.INIFileData.CutPreviewSetting.CCWColor = CCWColor
            CCW_PictureBox.BackColor = ColorTranslator.FromOle(CCWColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：CWカラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CW_PictureBox_Click(sender As Object, e As EventArgs) Handles CW_PictureBox.Click
        ' Same pattern for the CW color, which colors closed paths with bDirection True.
        If CutDirection_CheckBox.Checked = True Then
            Dim CWColor As Integer
            CWColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.CWColor)
            M_main.INIFileData.CutPreviewSetting.CWColor = CWColor
            CW_PictureBox.BackColor = ColorTranslator.FromOle(CWColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：カット方向矢印カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutDirectionArrow_PictureBox_Click(sender As Object, e As EventArgs) Handles CutDirectionArrow_PictureBox.Click
        ' The arrow color can be changed only while both direction coloring and the arrow option
        ' are on, the same condition under which arrows are drawn.
        If CutDirection_CheckBox.Checked = True Then
            If CutDirectionArrow_CheckBox.Checked = True Then
                Dim CutDirectionArrowColor As Integer
                CutDirectionArrowColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.CutDirectionArrowColor)
                M_main.INIFileData.CutPreviewSetting.CutDirectionArrowColor = CutDirectionArrowColor
                CutDirectionArrow_PictureBox.BackColor = ColorTranslator.FromOle(CutDirectionArrowColor)
                'プレビュー画面を描画します
                PaintPreviewPicture()
            End If
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：始点カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub StartPos_PictureBox_Click(sender As Object, e As EventArgs) Handles StartPos_PictureBox.Click
        ' Same pattern for the start mark color.
        If StartPos_CheckBox.Checked = True Then
            Dim StartPosColor As Integer
            StartPosColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.StartPosColor)
            M_main.INIFileData.CutPreviewSetting.StartPosColor = StartPosColor
            StartPos_PictureBox.BackColor = ColorTranslator.FromOle(StartPosColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：終点カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub EndPos_PictureBox_Click(sender As Object, e As EventArgs) Handles EndPos_PictureBox.Click
        If EndPos_CheckBox.Checked = True Then
            Dim EndPosColor As Integer
            EndPosColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.EndPosColor)
            M_main.INIFileData.CutPreviewSetting.EndPosColor = EndPosColor
            EndPos_PictureBox.BackColor = ColorTranslator.FromOle(EndPosColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：空送り線カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub HeadMove_PictureBox_Click(sender As Object, e As EventArgs) Handles HeadMove_PictureBox.Click
        If HeadMove_CheckBox.Checked = True Then
            Dim HeadMoveColor As Integer
            HeadMoveColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.HeadMoveColor)
            M_main.INIFileData.CutPreviewSetting.HeadMoveColor = HeadMoveColor
            HeadMove_PictureBox.BackColor = ColorTranslator.FromOle(HeadMoveColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：カット順カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CutOrder_PictureBox_Click(sender As Object, e As EventArgs) Handles CutOrder_PictureBox.Click
        If CutOrder_CheckBox.Checked = True Then
            Dim CutOrderColor As Integer
            CutOrderColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.CutOrderColor)
            M_main.INIFileData.CutPreviewSetting.CutOrderColor = CutOrderColor
            CutOrder_PictureBox.BackColor = ColorTranslator.FromOle(CutOrderColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：工具位置カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ToolPos_PictureBox_Click(sender As Object, e As EventArgs) Handles ToolPos_PictureBox.Click
        ' Same pattern for the tool mark color, which is visible only while playback is stopped
        ' inside a path.
        If ToolPos_CheckBox.Checked = True Then
            Dim ToolPosColor As Integer
            ToolPosColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.ToolPosColor)
            M_main.INIFileData.CutPreviewSetting.ToolPosColor = ToolPosColor
            ToolPos_PictureBox.BackColor = ColorTranslator.FromOle(ToolPosColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：オリジナルベースラインカラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub OriginalLine_PictureBox_Click(sender As Object, e As EventArgs) Handles OriginalLine_PictureBox.Click
        If OriginalLine_CheckBox.Checked = True Then
            Dim OriginalLineColor As Integer
            OriginalLineColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.OriginalLineColor)
            M_main.INIFileData.CutPreviewSetting.OriginalLineColor = OriginalLineColor
            OriginalLine_PictureBox.BackColor = ColorTranslator.FromOle(OriginalLineColor)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub
    ''//////////////////////////////////////////////////////////////////////////////////////////
    ''　機能：VCut線カラーを変更する
    ''//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub VCutLine_PictureBox_Click(sender As Object, e As EventArgs) Handles VCutLine_PictureBox.Click
        ' The VCut color also feeds the legend samples, so they are redrawn before the preview.
        If VCutLine_CheckBox.Checked = True Then
            Dim VCutLineColor As Integer
            VCutLineColor = Edit_m.SetColorShow(M_main.INIFileData.CutPreviewSetting.VCutLineColor)
            M_main.INIFileData.CutPreviewSetting.VCutLineColor = VCutLineColor
            VCutLine_PictureBox.BackColor = ColorTranslator.FromOle(VCutLineColor)
            'VCutサンプルを描画します
            PaintVCutSamplePicture(1)
            PaintVCutSamplePicture(2)
            PaintVCutSamplePicture(3)
            'プレビュー画面を描画します
            PaintPreviewPicture()
        End If
    End Sub

    ''' <summary>
    ''' While the button is pressed, it shows the highlighted start or stop icon that matches
    ''' PlayButtonMode.
    ''' </summary>
    Private Sub StartButton_PictureBox_MouseDown(sender As Object, e As EventArgs) Handles PlayButton_PictureBox.MouseDown
        If PlayButtonMode = True Then
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartSelectIcon
        Else
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStopSelectIcon
        End If
    End Sub

    ''' <summary>
    ''' On release, it shows the normal icon for whatever mode is current at that moment.
    ''' </summary>
    Private Sub StartButton_PictureBox_MouseUp(sender As Object, e As EventArgs) Handles PlayButton_PictureBox.MouseUp
        If PlayButtonMode = True Then
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon
        Else
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStopIcon
        End If
    End Sub

    ''' <summary>
    ''' Toggles playback. Starting from the fully drawn state first rewinds to 0, so play replays
    ''' the cut from the beginning; otherwise play resumes from the current position.
    ''' </summary>
    Private Sub PlayButton_PictureBox_Click(sender As Object, e As EventArgs) Handles PlayButton_PictureBox.Click
        If PlayButtonMode = True Then
            If nowPaintPoint >= EditCutPreviewData.CutPreviewAllPointCount Then
                nowPaintPoint = 0
            End If

            ' Applies the current play speed before the first tick; the tick handler recomputes it
            ' after that.
            CutPreview_Timer.Interval = Convert.ToSingle(PlaySpeed_UpDown.Value) * intervalTransition + intervalCorrection '//プレイ速度の初期値設定
            CutPreview_Timer.Enabled = True
            PlayButtonMode = False
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStopIcon
        Else
            ' Stopping keeps nowPaintPoint, so the next play click continues from here.
            CutPreview_Timer.Enabled = False
            PlayButtonMode = True
            PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon
        End If
    End Sub

    ''' <summary>
    ''' Rewind and terminate buttons show their highlighted icon while pressed and the normal one on
    ''' release.
    ''' </summary>
    Private Sub RewindButton_PictureBox_MouseDown(sender As Object, e As MouseEventArgs) Handles Rewind_PictureBox.MouseDown
        Rewind_PictureBox.Image = My.Resources.CutPreviewDlg_kCPRewindSelectIcon
    End Sub

    Private Sub RewindButton_PictureBox_MouseUp(sender As Object, e As MouseEventArgs) Handles Rewind_PictureBox.MouseUp
        Rewind_PictureBox.Image = My.Resources.CutPreviewDlg_kCPRewindIcon
    End Sub

    Private Sub TerminateButton_PictureBox_MouseDown(sender As Object, e As MouseEventArgs) Handles Terminate_PictureBox.MouseDown
        Terminate_PictureBox.Image = My.Resources.CutPreviewDlg_kCPTerminateSelectIcon
    End Sub

    Private Sub TerminateButton_PictureBox_MouseUp(sender As Object, e As MouseEventArgs) Handles Terminate_PictureBox.MouseUp
        Terminate_PictureBox.Image = My.Resources.CutPreviewDlg_kCPTerminateIcon
    End Sub

    ''' <summary>
    ''' Rewind stops playback at position 0 with the track bar at 0. The repaint then shows no cut
    ''' path, only the original baseline if it is enabled, because the path loop exits before
    ''' drawing anything.
    ''' </summary>
    Private Sub Rewind_PictureBox_Click(sender As Object, e As EventArgs) Handles Rewind_PictureBox.Click
        CutPreview_Timer.Enabled = False
        nowPaintPoint = 0
        CutPreview_TrackBar.Value = 0
        PlayButtonMode = True
        PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon
        PaintPreviewPicture()
    End Sub

    ''' <summary>
    ''' Jumps to the end: the full preview, with the track bar at 100 and playback stopped. A later
    ''' play click restarts from 0.
    ''' </summary>
    Private Sub Terminate_PictureBox_Click(sender As Object, e As EventArgs) Handles Terminate_PictureBox.Click
        CutPreview_Timer.Enabled = False
        nowPaintPoint = EditCutPreviewData.CutPreviewAllPointCount
        CutPreview_TrackBar.Value = 100
        PlayButtonMode = True
        PlayButton_PictureBox.Image = My.Resources.CutPreviewDlg_kCPStartIcon
        PaintPreviewPicture()
    End Sub
End Class
