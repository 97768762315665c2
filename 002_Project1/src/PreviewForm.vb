' Shows a print preview of the current drawing in Picture2, scaled to the default printer's paper
' size. On load, the shared drawing target EDrawObj is swapped for Picture2, and it is restored
' when the form closes, so drawing done through EDrawObj lands in the preview meanwhile.
' DrawPreview picks a scale from PrintType, which SetPrintType must set before the form loads.
' PrintRituSettei fits the whole drawing or the selected area to the paper, then the bitmap is
' redrawn through Dataread2.MreadView and the work box is overlaid by WK_Box_print. The zoom
' buttons double or halve ZoomRitu, which enlarges the paper and divides the drawing scale by the
' same factor before redrawing.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Friend Class PreviewForm
	Inherits System.Windows.Forms.Form
	
	'印刷プレビュー定義ファイル
	Dim ObjectBuf As Object
    Dim PrintType As Short  '印刷対象区分  0:プレビューを行わない,1:全図印刷,2:選択範囲印刷
    Dim ZoomRitu As Single = 1 '拡大・縮小ボタンの倍率(全図・選択範囲印刷の用紙に掛ける)
	
    ''' <summary>
    ''' Closing raises FormClosed, which hands the drawing target back.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
	
    Private Sub CommandZoomDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandZoomDown.Click
        'Picture2のサイズ変更
        Picture2.Width = Picture2.Width / 2
        Picture2.Height = Picture2.Height / 2
        ' The picture size and ZoomRitu change by the same factor.
        ZoomRitu = ZoomRitu / 2 '拡大倍率セット
        'プレビュー図面描画
        Call DrawPreview()
    End Sub
	
    ''' <summary>
    ''' With PrintType 1 or 2, PrintRituSettei resizes Picture2 again to the paper size times the
    ''' new ZoomRitu, so there ZoomRitu decides the final size.
    ''' </summary>
    Private Sub CommandZoomUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandZoomUp.Click
        'Picture2のサイズ変更
		Picture2.Width = Picture2.Width * 2
		Picture2.Height = Picture2.Height * 2
		ZoomRitu = ZoomRitu * 2 '拡大倍率セット
		'プレビュー図面描画
		DrawPreview()
	End Sub
	
    Private Sub PreviewForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'Picture2のDrawObjに対する設定
        '描画開始
        ObjectBuf = EDrawObj '現在の設定退避
        EDrawObj = Picture2
        ' DrawPreview makes the bitmap again at Picture2's size before each drawing.
        Picture2.Image = New Bitmap(Picture2.Width, Picture2.Height)
        ' Rebinds the drawing graphics to EDrawObj, now Picture2, after its bitmap exists.
        Call SetObjectGraphics(EDrawObj)
        '
        Call DrawPreview()
    End Sub

    '
    Private Sub PreviewForm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        'Picture2サイズ変更
        Picture1.SetBounds(0, VB6.TwipsToPixelsY(600), Me.ClientRectangle.Width - VScroll1.Width, Me.ClientRectangle.Height - VB6.TwipsToPixelsY(600) - HScroll1.Height)
        ' The scroll bars hug Picture1: the vertical one on its right edge and the horizontal one
        ' below it, each as long as Picture1's matching side, leaving a 600-twip band at the top.
        VScroll1.SetBounds(Picture1.Width, VB6.TwipsToPixelsY(600), VScroll1.Width, Picture1.Height)
        HScroll1.SetBounds(0, Picture1.Top + Picture1.Height, Picture1.Width, HScroll1.Height)
        '
    End Sub

    Private Sub PreviewForm_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '印刷用のオブジェクトGraphicsを退避する
        EDrawObj = ObjectBuf
        ' Rebinds the graphics to the restored target, the Load steps in reverse.
        Call SetObjectGraphics(EDrawObj)
    End Sub
	
	
	
	'==== サブルーチン =======================================================
    '機能      : 印刷対象区分を設定する
    '
    'ret       : なし
    '
    'arg       : PrtType   (INPUT)  印刷対象区分
    '
    '備考      : なし
    '========================================================================
    Public Sub SetPrintType(ByRef PrtType As Short)
        ' Only DrawPreview reads this, and Load draws at once, so it must be set before the form
        ' loads; left at 0 the preview draws at SsRitu 1.
        PrintType = PrtType
    End Sub

    '==== サブルーチン =======================================================
    '機能      : 印刷前のプレビューを行う(印刷する間隔を表示する)
    '
    'ret       : なし
    '
    'arg       : なし
    '
    '備考      : なし
    '=======================================================================
    Private Sub DrawPreview()
        Dim WZumeRitu As Single 'プレビュー用拡大率変数
        Dim KyoriX, KyoriY As Single    '図面の長さ

        ' Each branch sets SsRitu, the divisor that MreadView receives and WK_Box_print divides
        ' sizes by.
        If PrintType = 0 Then
            SsRitu = 1  'プレビューを行わない
        ElseIf PrintType = 1 Then   '全図印刷の場合
            Call SeekMinimam()             'プレビュー図面の最大座標、最小座標取得

            ' The extent spans the Es* minimum and maximum coordinates read right after
            ' SeekMinimam.
            KyoriX = EsMaxx - EsMinix       'X方向の長さ
            KyoriY = EsMaxy - EsMiniy       'Y方向の長さ
            WZumeRitu = PrintRituSettei(KyoriX, KyoriY) '縮小拡大倍率セット
            '-------------------v3.05変更----------------------
            jele3(Eizumenid).NowRitu = WZumeRitu
            ' Example: a fit ratio of 1.47 at ZoomRitu 2 gives SsRitu 0.735, so the drawing shows
            ' twice as large on the doubled paper.
            SsRitu = WZumeRitu / ZoomRitu
            ' SelectGosa stays at twice SsRitu, so it follows every zoom change.
            SelectGosa = 2 * SsRitu
            ' This moves the drawing's minimum corner to the 10/8 mm margin taken off in
            ' PrintRituSettei, zoomed with the paper.
            jele3(Eizumenid).Kitenx = -EsMinix / SsRitu + 10 * ZoomRitu
            jele3(Eizumenid).Kiteny = -EsMiniy / SsRitu + 8 * ZoomRitu
            '-------------------------------------------------
        ElseIf PrintType = 2 Then   '選択範囲印刷の場合
            ' Without a stored work box, the user width and height plus 50 units each are fitted;
            ' a zero in either shows a message and returns before any redrawing.
            If jele3(Eizumenid).WK_Flag = 0 Then
                If ErUserWidth <> 0 And ErUserHeight <> 0 Then
                    KyoriX = ErUserWidth + 50
                    KyoriY = ErUserHeight + 50
                    WZumeRitu = PrintRituSettei(KyoriX, KyoriY)
                Else
                    MsgBox(My.Resources.str1132)
                    Exit Sub
                End If
            Else
                ' With a stored work box, its own width and height are fitted.
                WZumeRitu = PrintRituSettei(jele3(Eizumenid).WK_HL, jele3(Eizumenid).WK_VR) '縮小拡大倍率セット
            End If
            '-------------------v3.05変更--------------------------------
            jele3(Eizumenid).NowRitu = WZumeRitu
            SsRitu = WZumeRitu / ZoomRitu
            SelectGosa = 2 * SsRitu
            ' The origin sits at the 10/8 mm paper margin times the zoom, with no extent shift.
            jele3(Eizumenid).Kitenx = 10 * ZoomRitu
            jele3(Eizumenid).Kiteny = 8 * ZoomRitu
            '------------------------------------------------------------
        End If

        'Picture2のサイズで描画先を作り直す(縮小を重ねて0ピクセルになっても1ピクセルは作る)
        Picture2.Image = New Bitmap(Math.Max(Picture2.Width, 1), Math.Max(Picture2.Height, 1))
        ' Rebinds the graphics after the bitmap is replaced, before anything is drawn.
        Call SetObjectGraphics(EDrawObj)

        'm_main(),M_JiCad()プレビュー図面描画
        Call Dataread2.MreadView(Eizumenid, SsRitu)

        '上記で設定された倍率でWKのプレビュー描画
        Call WK_Box_print()

    End Sub

    '==== 関数 ==============================================================
    '機能      : 印刷の拡大率設定
    '
    'ret       : 印刷倍率
    '
    'arg       : Holyzone  (INPUT)  横寸法
    '            Verticale (INPUT)  縦寸法
    '
    '備考      : なし
    '========================================================================
    Private Function PrintRituSettei(ByRef Holyzone As Single, ByRef Verticale As Single) As Single
        Dim Printer1 As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim myWorkRitu As Short
        Dim Wx As Single
        Dim Wy As Single

        On Error GoTo ErrorHandler

        ' PaperSize is in hundredths of an inch, so *25.4/100 gives mm; Left keeps the first seven
        ' characters of that number's text, which convert back, and then the 10 mm and 8 mm
        ' margins come off. Letter paper, 850 x 1100, gives Wx 205.9 and Wy 271.4.
        Wx = Microsoft.VisualBasic.Left(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Width * 25.4 / 100, 7) - 10
        Wy = Microsoft.VisualBasic.Left(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Height * 25.4 / 100, 7) - 8

        ' Picture2 becomes the paper at ZoomRitu scale, replacing any size the zoom buttons set.
        Picture2.Width = VB6.ToPixelsX(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Width * 25.4 / 100 * ZoomRitu, VB6.ScaleMode.Millimeters)

        Picture2.Height = VB6.ToPixelsY(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Height * 25.4 / 100 * ZoomRitu, VB6.ScaleMode.Millimeters)


        ' Every branch ends with the larger of the two ratios, so the drawing fits both paper
        ' sides; adding 0.009 before the Short conversion rounds to hundredths never below the
        ' ratio. Example: 300 x 200 on Letter gives 1.457 and 0.737, so 1.466*100 = 146.6 is
        ' stored as 147 and 1.47 returns.
        Select Case Holyzone / Wx ' 横図寸法用紙横寸法の縮小率を比較
            Case Is < 1
                Select Case Verticale / Wy ' 縦図寸法を用紙縦寸法の縮小率を比較
                    Case Is < 1
                        If (Holyzone / Wx > Verticale / Wy) Then
                            myWorkRitu = (Holyzone / Wx + 0.009) * 100
                        Else
                            myWorkRitu = (Verticale / Wy + 0.009) * 100
                        End If
                    Case Else
                        myWorkRitu = (Verticale / Wy + 0.009) * 100
                End Select
            Case Else
                If (Holyzone / Wx > Verticale / Wy) Then
                    myWorkRitu = (Holyzone / Wx + 0.009) * 100
                Else
                    myWorkRitu = (Verticale / Wy + 0.009) * 100
                End If
        End Select
        PrintRituSettei = myWorkRitu / 100

        Exit Function

' Any runtime error here, such as a ratio too large for the Short, shows a message and falls back
' below.
ErrorHandler:
        MsgBox(My.Resources.str1145)
        ' On any failure the current SsRitu is kept (DrawPreview divides the zoom out again), so the
        ' preview still draws at the last scale.
        PrintRituSettei = SsRitu * ZoomRitu

    End Function

    ' === サブメソッド ========================================================
    '機能      : WKBoxの印刷
    '
    'ret       : なし
    '
    'arg       : なし
    '
    '備考      : なし
    '========================================================================
    Private Sub WK_Box_print()
        Dim Kuroflg As Boolean
        Dim wFrmW As Single, wFrmH As Single    'KuroFig(黒図格納指数)
        Dim W_HL As Single, W_VR As Single      'WK_Box(ﾜｷｬﾗ付加欄)
        Dim EM_HL As Single, EM_VR As Single    'WK_Box(ﾜｷｬﾗ付加欄)
        Dim VeD As Single                       'WK_Box(ﾜｷｬﾗ付加欄)
        Dim MXX As Single, MXY As Single        'WK_Box(ﾜｷｬﾗ付加欄)
        Dim MXW As Single, MXH As Single        'WK_Box(ﾜｷｬﾗ付加欄)
        Dim MKIDz As Integer            'WK_Box色
        ' MM3 is the drawing window for Eizumenid; only its client size is used, to bound the
        ' rectangle.
        Dim MM3 As Form1
        ' Any error ends the sub quietly at ErrExit, leaving whatever was drawn so far.
        On Error GoTo ErrExit
        '
        MM3 = UNewfig(Eizumenid)

        ' === ワークボックスの設定 ================================================
        ' --- 図面情報にワークボックスがある場合 ---
        If jele3(Eizumenid).WK_Flag <> 0 Then
            ' Dividing by SsRitu turns drawing units into preview mm, matching the scale MreadView
            ' drew with.
            EM_HL = jele3(Eizumenid).WK_HL / SsRitu      ' ワークボックス横座標設定
            EM_VR = jele3(Eizumenid).WK_VR / SsRitu      ' ワークボックス縦座標設定
            ' MKIDz colours only the circle; the rectangle uses QBColor(3).
            MKIDz = ColorTranslator.ToOle(Color.Blue)    '青色
        Else ' --- 図面情報にワークボックスがない場合は定数を使用 ---
            EM_HL = ErUserWidth / SsRitu ' ワークボックス横座標設定
            EM_VR = ErUserHeight / SsRitu ' ワークボックス縦座標設定
            MKIDz = ColorTranslator.ToOle(Color.Lime)    '緑色
        End If
        If Kuroflg Then ' === 裏面印刷の処理 ==================================================
            '-- ワークボックスの色（背景色と同色）設定 --
            MKIDz = ColorTranslator.ToOle(EDrawObj.BackColor)
        End If

        ' === ワークボックス情報（長方形の位置）の取得 ============================
        W_HL = jele3(Eizumenid).Kitenx
        ' Kiteny counts up from the picture's bottom, so subtracting it from the picture height in
        ' mm gives a top-down y. For WK_Flag 1 the circle's bounding square has its lower-left
        ' corner at (W_HL, W_VR) and side EM_HL.
        W_VR = VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - jele3(Eizumenid).Kiteny

        ' === ワークボックスの印刷 ================================================
        ' --- 真円の場合（情報は円の中心座標と直径 ）
        If jele3(Eizumenid).WK_Flag = 1 Then
            ' --- 真円を描画 ---
            EDrawObjGraphic.DrawEllipse(New Pen(ColorTranslator.FromOle(MKIDz)), CSng(VB6.ToPixelsX(W_HL, VB6.ScaleMode.Millimeters)), _
                                        CSng(VB6.ToPixelsY(W_VR - EM_HL, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsX(EM_HL, VB6.ScaleMode.Millimeters)), _
                                        CSng(VB6.ToPixelsY(EM_HL, VB6.ScaleMode.Millimeters)))
        Else
            ' --- 矩形の場合（同じく対角点 ）
            ' == 図面ウィンドウサイズ ==
            wFrmW = VB6.FromPixelsX(MM3.ClientRectangle.Width, VB6.ScaleMode.Millimeters) ' ｳｨﾝﾄﾞｳ幅
            ' Window size in mm sets where the box is clipped to a fixed span. MXY carries the
            ' left x and MXX the width; MXW carries the top y and MXH the height.
            wFrmH = VB6.FromPixelsY(MM3.ClientRectangle.Height, VB6.ScaleMode.Millimeters) ' ｳｨﾝﾄﾞｳ高さ
            ' == 図面最大座標(mm) ==
            VeD = VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters)

            ' = 左右座標のWKボックス座標設定 =
            If (W_HL < 0 And W_HL + EM_HL > wFrmW * 5) Then
                ' --- 画面より大きい場合 ---
                MXX = wFrmW * 2
                ' A box running off the left and past five window widths is drawn from -5 mm, two
                ' windows wide.
                MXY = -5!
            Else
                ' --- 画面より大きくない場合 ---
                If (W_HL > 0 And W_HL + EM_HL > wFrmW * 5) Then
                    ' Starting right of 0 but ending past five window widths: kept at Kitenx and
                    ' clipped to two windows wide.
                    MXY = jele3(Eizumenid).Kitenx
                    MXX = wFrmW * 2
                Else
                    If (W_HL < 0 And W_HL + EM_HL < wFrmW * 5) Then
                        MXY = -5!
                        ' The left edge moves to -5 and the width shrinks so the right edge stays
                        ' at W_HL + EM_HL; e.g. W_HL -20 and EM_HL 100 give width 85 ending at 80.
                        ' A box ending left of -5 gets width 1.
                        If (EM_HL + (W_HL + 5)) < 0 Then
                            MXX = 1
                        Else
                            MXX = EM_HL + (W_HL + 5)
                        End If
                    Else
                        ' Otherwise the box keeps its own left edge and width.
                        MXY = jele3(Eizumenid).Kitenx
                        MXX = EM_HL
                    End If
                End If
            End If
            ' = タテ座標のWKボックス座標設定 =
            If (W_VR < 0 And W_VR + EM_VR > wFrmH) Then
                ' 画面より大きい場合
                MXH = wFrmH * 2
                ' Overrunning the window both ways vertically: top fixed at wFrmH + 5, height two
                ' windows.
                MXW = wFrmH + 5
            Else
                ' 画面より大きくない場合 
                If (W_VR > 0 And W_VR - EM_VR < 0) Then
                    ' The top is taken at W_VR but capped at VeD + 10 mm, just below the picture.
                    MXW = W_VR
                    If (W_VR > VeD) Then
                        MXW = VeD + 10
                    End If
                    MXH = MXW + VeD + 10
                Else
                    ' Only when W_VR passes 1000 mm: the top is fixed at VeD + 10 and the height
                    ' shrinks by the part cut off.
                    If (W_VR > 1000 And W_VR - EM_VR < wFrmH) Then
                        MXW = VeD + 10
                        MXH = EM_VR - (W_VR - MXW)
                    Else
                        ' VeD - Kiteny equals W_VR, so the box starts at the origin's y with its
                        ' own height.
                        MXW = VeD - jele3(Eizumenid).Kiteny
                        MXH = EM_VR
                    End If
                End If
            End If
            ' --- 長方形を描画 ---
            EDrawObjGraphic.DrawRectangle(New Pen(ColorTranslator.FromOle(QBColor(3))), CSng(VB6.ToPixelsX(MXY, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsY(MXW, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsX(MXX, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsY(MXH, VB6.ScaleMode.Millimeters)))

        End If

        ' Only reached without error; the error jump skips it.
        MM3 = Nothing
ErrExit:
    End Sub

End Class
