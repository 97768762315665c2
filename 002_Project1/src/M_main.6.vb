' Sets up the zoom factor, rulers, initial menu state, registry file association, memory table and
' undo for the drawing windows. RituSettei turns a shape's size into a zoom factor. Maxshape feeds
' it the extents of the current figure. RulerSpanWriteH and RulerSpanWriteV read the shared zoom
' SsRitu and the figure origin in jele3(Eizumenid) to redraw the ruler bitmaps. Undo swaps
' Eizumenid, SsRitu and EDrawObj to the undo target for the redraw, then puts all three back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text
Imports System.Text.RegularExpressions
Partial Module M_main
	
	''' <summary>
	''' Returns the zoom factor at which a Holyzone by Verticale shape (in millimetres) fits the
	''' available view area. Every branch ends with the larger of the two size-to-area ratios. That
	''' ratio gets 0.009 added, is scaled by 100, and is rounded by CShort into hundredths. Example:
	''' 150 mm over 200 mm gives 0.75 and 90 mm over 180 mm gives 0.5, so 0.759 becomes 76 and the
	''' result is 0.76. A ratio above about 327 overflows CShort and lands in err_all.
	''' </summary>
	Public Function RituSettei(ByRef Holyzone As Single, ByRef Verticale As Single) As Single
		
		Dim base_hight, base_yoko As Single
		Dim tmp_ritu As Short
		
		On Error GoTo err_all
		
		' In DrawOBJ mode the area is the vbox control on fhview or fview, chosen by HPGLJIKKOU.
		' Otherwise it is the EDrawObj client area, less two scroll-bar widths and two ruler
		' widths.
		If DrawOBJ Then
			If HPGLJIKKOU Then
                base_yoko = VB6Compatibility.FromPixelsX(fhview.Controls("SSTab1").Controls("_SSTab1_TabPage0").Controls("Picture1").Controls("vbox").Width, VB6Compatibility.ScaleMode.Millimeters) - 10    'ボーダ分の幅を引く
                base_hight = VB6Compatibility.FromPixelsY(fhview.Controls("SSTab1").Controls("_SSTab1_TabPage0").Controls("Picture1").Controls("vbox").Height, VB6Compatibility.ScaleMode.Millimeters) - 10
            Else
                base_yoko = VB6Compatibility.FromPixelsX(fview.Controls("SSTab1").Controls("_SSTab1_TabPage0").Controls("Picture1").Controls("vbox").Width, VB6Compatibility.ScaleMode.Millimeters) - 10    'ボーダ分の幅を引く
                base_hight = VB6Compatibility.FromPixelsY(fview.Controls("SSTab1").Controls("_SSTab1_TabPage0").Controls("Picture1").Controls("vbox").Height, VB6Compatibility.ScaleMode.Millimeters) - 10
            End If
		Else
			With EDrawObj
                base_yoko = VB6Compatibility.FromPixelsX(.ClientRectangle.Width - ((.VScroll1.Width * 2)) - (.rulerV.Width * 2), VB6Compatibility.ScaleMode.Millimeters)
                base_hight = VB6Compatibility.FromPixelsY(.ClientRectangle.Height - ((.HScroll1.Height * 2)) - (.rulerH.Height * 2), VB6Compatibility.ScaleMode.Millimeters)
            End With
			
		End If
		
		If Holyzone / base_yoko < 1 Then
			
			If Verticale / base_hight < 1 Then
				
				If Holyzone / base_yoko > Verticale / base_hight Then
					tmp_ritu = CShort((Holyzone / base_yoko + 0.009) * 100)
					RituSettei = tmp_ritu / 100
				Else
					
					tmp_ritu = CShort((Verticale / base_hight + 0.009) * 100)
					RituSettei = tmp_ritu / 100
					
				End If
				
			Else
				
				tmp_ritu = CShort((Verticale / base_hight + 0.009) * 100)
                RituSettei = tmp_ritu / 100
				
			End If
			
		Else
			
			If Holyzone / base_yoko > Verticale / base_hight Then
                tmp_ritu = CShort((Holyzone / base_yoko + 0.009) * 100)
				
			Else
				
                tmp_ritu = CShort((Verticale / base_hight + 0.009) * 100)
				
			End If
            RituSettei = tmp_ritu / 100
		End If
		Exit Function
        
' On any error the user sees a message and the current SsRitu is returned unchanged, so callers
' always get a usable zoom.
err_all: 
		MsgBox(My.Resources.str1145)
		RituSettei = SsRitu
		
	End Function
    
    
    ''' <summary>
    ''' Redraws both rulers. The horizontal one comes first, and the operation panel is moved along
    ''' each axis as each ruler is drawn.
    ''' </summary>
    Public Sub RulerDraw1()

        RulerSpanWriteH()
        RulerSpanWriteV()
    End Sub
    ''' <summary>
    ''' Draws the vertical ruler bitmap with labelled major ticks and unlabelled half-step minor
    ''' ticks. The tick step is the same as in RulerSpanWriteH, and the offset is taken from Kiteny.
    ''' </summary>
    Public Sub RulerSpanWriteV()
        On Error Resume Next
        Dim i As Short
        Dim SpanVal As Single
        Dim LineNum As Short
        Dim kijun As Integer
        Dim kijunV As Single
        Dim kijunoffset As Single

        Dim keta As Integer
        Dim hirakeri As Short
        Dim jyousu As Short

        '======== スタート ===========
        Dim tmpTempRuler As Single
        ' The base step of 20 is snapped to a 2-5-10 series after zooming. Example: at SsRitu
        ' 0.04, 20 times 0.04 is 0.8, so the step becomes 200 with hirakeri 1. Then 200 times 0.04
        ' is 8, which snaps to 10, and dividing by 10 gives a label step of 1 that sits 1/0.04 =
        ' 25 mm apart on screen.
        tmpTempRuler = 20

        ' A zero zoom is forced to 1 because the step is later divided by SsRitu.
        If SsRitu = 0 Then
            SsRitu = 1
        End If

        Do While tmpTempRuler * SsRitu < 1
            tmpTempRuler = tmpTempRuler * 10
            hirakeri = hirakeri + 1
        Loop
        ' The Exit Do makes this a single pass. keta is the number of integer digits, and jyousu
        ' is the rounded leading digit used to pick 2, 5 or 10 times that power of ten.
        Do While tmpTempRuler * SsRitu >= 1
            tmpTempRuler = tmpTempRuler * SsRitu
            '桁数を取得
            keta = Len(CStr(CInt(tmpTempRuler)))
            jyousu = CShort(tmpTempRuler / (10 ^ (keta - 1)))

            If jyousu <= 2 Then
                tmpTempRuler = (10 ^ (keta - 1)) * 2
            Else
                If jyousu <= 5 Then
                    tmpTempRuler = (10 ^ (keta - 1)) * 5
                Else
                    tmpTempRuler = (10 ^ (keta))
                End If
            End If
            Exit Do
        Loop
        '小数点以下有
        If hirakeri <> 0 Then
            tmpTempRuler = tmpTempRuler / 10 ^ hirakeri
        End If

        If jele3(Eizumenid).Kitenx < 0 Then
            '原点が負の時 

            kijun = jele3(Eizumenid).Kiteny / (tmpTempRuler / SsRitu) + 0.5
            kijunoffset = jele3(Eizumenid).Kiteny - (kijun * (tmpTempRuler / SsRitu))

        Else

            kijun = jele3(Eizumenid).Kiteny / (tmpTempRuler / SsRitu) - 0.5
            kijunoffset = jele3(Eizumenid).Kiteny - (kijun * (tmpTempRuler / SsRitu))

        End If
        ' Places the operation panel against the origin's x position. With Origin 1 its right edge
        ' touches the origin, and with Origin 0 it sits 10 pixels to the right.
        If CFGFileData.Config.Origin = 1 Then

            UNewfig(Eizumenid).OpePanel_90.Left = (VB6Compatibility.ToPixelsX(jele3(Eizumenid).Kitenx, VB6Compatibility.ScaleMode.Millimeters) - UNewfig(Eizumenid).OpePanel_90.Width)

        ElseIf CFGFileData.Config.Origin = 0 Then

            UNewfig(Eizumenid).OpePanel_0.Left = (VB6Compatibility.ToPixelsX(jele3(Eizumenid).Kitenx, VB6Compatibility.ScaleMode.Millimeters) + 10)

        End If

        With UNewfig(Eizumenid)
            ' Drawing is skipped while either form is minimized or the ruler has no area, because
            ' a Bitmap cannot be created with a zero size.
            If .WindowState <> System.Windows.Forms.FormWindowState.Minimized And MDIForm1.WindowState <> System.Windows.Forms.FormWindowState.Minimized And
                0 < .rulerV.ClientRectangle.Width And 0 < .rulerV.ClientRectangle.Height Then

                ' The old ruler bitmap is disposed before being replaced, so redraws do not leak
                ' image handles.
                If IsNothing(.rulerV.Image) = False Then .rulerV.Image.Dispose()
                .rulerV.Image = New Bitmap(.rulerV.ClientRectangle.Width, .rulerV.ClientRectangle.Height)
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(.rulerV.Image)

                g.Clear(.rulerV.BackColor)

                LineNum = VB6Compatibility.FromPixelsY(.rulerV.Height, VB6Compatibility.ScaleMode.Millimeters) / (tmpTempRuler / SsRitu)

                SpanVal = (tmpTempRuler / SsRitu) / 2
                kijunV = (tmpTempRuler / SsRitu)

                ' Runs one tick past LineNum so the top end of the ruler is still covered after
                ' the offset shift.
                For i = 0 To LineNum + 1

                    With UNewfig(Eizumenid)

                        Dim y As Single
                        ' The label is computed in zoomed units and multiplied by 10^hirakeri
                        ' before CInt. Dividing by the same power when drawing rounds the label to
                        ' hirakeri decimal places.
                        y = CInt((i * tmpTempRuler - (jele3(Eizumenid).Kiteny - kijunoffset) * SsRitu) * (10 ^ hirakeri))

                        Dim c As Color = .rulerV.ForeColor
                        Dim p As New Pen(c)
                        Dim b As New SolidBrush(c)
                        ' Ticks are measured upward from the bottom edge, hence the height plus a
                        ' negative pixel offset. Major ticks start at two-thirds of the width and
                        ' minor ticks a little further right.
                        g.DrawLine(p, CSng(.rulerV.ClientRectangle.Width / 1.5), .rulerV.ClientRectangle.Height + CSng(VB6Compatibility.ToPixelsY((-i) * kijunV - kijunoffset, VB6Compatibility.ScaleMode.Millimeters)), CSng(.rulerV.ClientRectangle.Width), .rulerV.ClientRectangle.Height + CSng(VB6Compatibility.ToPixelsY((-i) * kijunV - kijunoffset, VB6Compatibility.ScaleMode.Millimeters)))
                        g.DrawLine(p, CSng(.rulerV.ClientRectangle.Width / 1.3), .rulerV.ClientRectangle.Height + CSng(VB6Compatibility.ToPixelsY((-i) * kijunV - kijunoffset + SpanVal, VB6Compatibility.ScaleMode.Millimeters)), CSng(.rulerV.ClientRectangle.Width), .rulerV.ClientRectangle.Height + CSng(VB6Compatibility.ToPixelsY((-i) * kijunV - kijunoffset + SpanVal, VB6Compatibility.ScaleMode.Millimeters)))

                        Dim s As System.Drawing.Drawing2D.GraphicsState
                        ' The graphics state is saved so the translate and rotate used for the
                        ' sideways label are undone before the next tick.
                        s = g.Save()

                        '次の行で原点(0, 0)を移動する
                        g.TranslateTransform(0, .rulerV.ClientRectangle.Height + CSng(VB6Compatibility.ToPixelsX(-tmpTempRuler * i / SsRitu - kijunoffset, VB6Compatibility.ScaleMode.Millimeters)))
                        g.RotateTransform(-90)
                        '次の行の座標(0, 0)は上の行で回転された
                        '座標であることに注意してください
                        g.DrawString(CStr(y * (10 ^ (-hirakeri))), .rulerH.Font, b, 0, 0)

                        g.Restore(s)
                        p.Dispose()
                        b.Dispose()


                    End With
                Next
                g.Dispose()
            End If
        End With
    End Sub
    
    ''' <summary>
    ''' Draws the horizontal ruler the same way as the vertical one, with ticks hanging down from
    ''' the top edge and upright labels, using Kitenx for the offset.
    ''' </summary>
    Public Sub RulerSpanWriteH()
        On Error Resume Next
        Dim i As Short
        Dim SpanVal As Single
        Dim LineNum As Short
        Dim kijun As Integer
        Dim kijunH As Single
        Dim kijunoffset As Single

        Dim keta As Integer
        Dim hirakeri As Short
        Dim jyousu As Short

        '======== スタート ===========
        Dim tmpTempRuler As Single
        tmpTempRuler = 20

        If SsRitu = 0 Then
            SsRitu = 1
        End If

        Do While tmpTempRuler * SsRitu < 1
            tmpTempRuler = tmpTempRuler * 10
            hirakeri = hirakeri + 1
        Loop
        Do While tmpTempRuler * SsRitu >= 1

            tmpTempRuler = tmpTempRuler * SsRitu
            '桁数を取得
            keta = Len(CStr(CInt(tmpTempRuler)))
            jyousu = CShort(tmpTempRuler / (10 ^ (keta - 1)))

            If jyousu <= 2 Then
                tmpTempRuler = (10 ^ (keta - 1)) * 2
            Else
                If jyousu <= 5 Then
                    tmpTempRuler = (10 ^ (keta - 1)) * 5
                Else
                    tmpTempRuler = (10 ^ (keta))
                End If
            End If

            Exit Do
        Loop
        '小数点以下有
        If hirakeri <> 0 Then
            tmpTempRuler = tmpTempRuler / 10 ^ hirakeri
        End If


        If jele3(Eizumenid).Kitenx < 0 Then
            '原点が負の時 

            kijun = jele3(Eizumenid).Kitenx / (tmpTempRuler / SsRitu) + 0.5
            kijunoffset = jele3(Eizumenid).Kitenx - (kijun * (tmpTempRuler / SsRitu))

        Else

            kijun = jele3(Eizumenid).Kitenx / (tmpTempRuler / SsRitu) - 0.5
            kijunoffset = jele3(Eizumenid).Kitenx - (kijun * (tmpTempRuler / SsRitu))

        End If
        ' Moves the operation panel vertically to the origin's y position, measured up from the
        ' bottom of the vertical ruler. With Origin 1 the panel sits just above that point, and
        ' with Origin 0 it sits 20 pixels below.
        If CFGFileData.Config.Origin = 1 Then

            UNewfig(Eizumenid).OpePanel_90.Top = (UNewfig(Eizumenid).rulerV.Height - VB6Compatibility.ToPixelsX(jele3(Eizumenid).Kiteny, VB6Compatibility.ScaleMode.Millimeters) - UNewfig(Eizumenid).OpePanel_90.Height)

        ElseIf CFGFileData.Config.Origin = 0 Then

            UNewfig(Eizumenid).OpePanel_0.Top = (UNewfig(Eizumenid).rulerV.Height - VB6Compatibility.ToPixelsX(jele3(Eizumenid).Kiteny, VB6Compatibility.ScaleMode.Millimeters) + 20)

        End If

        With UNewfig(Eizumenid)
            If .WindowState <> System.Windows.Forms.FormWindowState.Minimized And MDIForm1.WindowState <> System.Windows.Forms.FormWindowState.Minimized And
                0 < .rulerH.ClientRectangle.Width And 0 < .rulerH.ClientRectangle.Height Then

                If IsNothing(.rulerH.Image) = False Then .rulerH.Image.Dispose()
                .rulerH.Image = New Bitmap(.rulerH.ClientRectangle.Width, .rulerH.ClientRectangle.Height)
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(UNewfig(Eizumenid).rulerH.Image)


                g.Clear(.rulerH.BackColor)

                LineNum = VB6Compatibility.FromPixelsX(.rulerH.Width, VB6Compatibility.ScaleMode.Millimeters) / (tmpTempRuler / SsRitu)

                SpanVal = (tmpTempRuler / SsRitu) / 2
                kijunH = (tmpTempRuler / SsRitu)

                For i = 0 To LineNum

                    With UNewfig(Eizumenid)

                        Dim x As Single
                        x = CInt((i * tmpTempRuler - (jele3(Eizumenid).Kitenx - kijunoffset) * SsRitu) * (10 ^ hirakeri))

                        Dim c As Color = .rulerH.ForeColor
                        Dim p As New Pen(c)
                        Dim b As New SolidBrush(c)
                        ' Major ticks run from the top down to a third of the height and minor
                        ' ticks to a shorter length. The label is drawn 1 mm below the top,
                        ' starting at the tick's x position.
                        g.DrawLine(p, CSng(VB6Compatibility.ToPixelsX(i * kijunH + kijunoffset, VB6Compatibility.ScaleMode.Millimeters)), CSng(.rulerH.ClientRectangle.Height / 3), CSng(VB6Compatibility.ToPixelsX(i * kijunH + kijunoffset, VB6Compatibility.ScaleMode.Millimeters)), CSng(0))
                        g.DrawLine(p, CSng(VB6Compatibility.ToPixelsX(i * kijunH + kijunoffset + SpanVal, VB6Compatibility.ScaleMode.Millimeters)), CSng(.rulerH.ClientRectangle.Height / 3.9), CSng(VB6Compatibility.ToPixelsX(i * kijunH + kijunoffset + SpanVal, VB6Compatibility.ScaleMode.Millimeters)), CSng(0))
                        g.DrawString(CStr(x * (10 ^ (-hirakeri))), .rulerH.Font, b, CSng(VB6Compatibility.ToPixelsX(tmpTempRuler * i / SsRitu + kijunoffset, VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsY(1, VB6Compatibility.ScaleMode.Millimeters)))
                        p.Dispose()
                        b.Dispose()

                    End With
                Next
                g.Dispose()
            End If
        End With
    End Sub
    
    ''' <summary>
    ''' Returns 0 when iReadcount is zero. Otherwise it reads the bounds from minix, miniy, maxx and
    ''' maxy after MiniMax_Seek_View runs, copies them into the Es* globals, stores the width and
    ''' height in yokohaba and tatehaba, and returns the fitting zoom from RituSettei.
    ''' </summary>
    Public Function Maxshape() As Single
        
        MiniMax_Seek_View()
        If iReadcount = 0 Then
            Return (0)
        Else
            EsMinix = minix
            EsMiniy = miniy
            EsMaxx = maxx
            EsMaxy = maxy
            yokohaba = EsMaxx - EsMinix
            tatehaba = EsMaxy - EsMiniy
            Return (RituSettei(yokohaba, tatehaba))
        End If
        
    End Function
    
    
    ''' <summary>
    ''' Makes the slot returned by Findfreeindex the current figure through Eizumenid.
    ''' </summary>
    Public Sub NewFig()
        
        Dim mem As Short
        
        mem = Findfreeindex
        
        
        Eizumenid = mem
        
    End Sub
    
    ''' <summary>
    ''' Rebinds the shared graphics to EDrawObj and clears it to the form's back colour.
    ''' Invalidate(False) then repaints the form without its child controls.
    ''' </summary>
    Public Sub SetFigColor()
        
        SetObjectGraphics(EDrawObj)
        
        EDrawObjGraphic.Clear(EDrawObj.BackColor)
        
        EDrawObj.Invalidate(False)
        
    End Sub
    ''' <summary>
    ''' Registers the .mdt extension under HKEY_CLASSES_ROOT in two steps. First it writes the open
    ''' command that passes the file path as %1 to the program's executable. Then it points .mdt at
    ''' that class. A failure at any step only shows a message, and the remaining steps still run.
    ''' </summary>
    Public Sub SetReg()
        
        '型宣言
        Dim ret, stLen, hKey As Integer
        Dim stData, stSection, stKeyName As String
        
        'レジストリを登録するプログラムからの呼び出し部分
        
        stData = My.Application.Info.DirectoryPath & "\Camlink.exe %1"
        stSection = "MDTfile" & Chr(92) & "Shell" & Chr(92) & "OPEN" & Chr(92) & "command"
        ret = RegCreateKeyEx(HKEY_CLASSES_ROOT, stSection, 0, stKeyName, 0, -1, Nothing, hKey, 1)
        If ret <> 0 Then MsgBox(My.Resources.str1146)
        ' The byte count is taken in the system default encoding, plus one byte for the
        ' terminating null, because the value is written as string type 1.
        stLen = Encoding.Default.GetByteCount(stData) + 1
        ret = RegSetValueEx(hKey, Nothing, 0, 1, stData, stLen)
        If ret <> 0 Then MsgBox(My.Resources.str1146)
        ret = RegCloseKey(hKey)
        If ret <> 0 Then MsgBox(My.Resources.str1147)
        '.mdtからMDTfile
        stData = "MDTfile"
        stSection = ".mdt"
        ret = RegCreateKeyEx(HKEY_CLASSES_ROOT, stSection, 0, stKeyName, 0, -1, Nothing, hKey, 1)
        If ret <> 0 Then MsgBox(My.Resources.str1146)
        stLen = Encoding.Default.GetByteCount(stData) + 1
        ret = RegSetValueEx(hKey, Nothing, 0, 1, stData, stLen)
        If ret <> 0 Then MsgBox(My.Resources.str1146)
        ret = RegCloseKey(hKey)
        If ret <> 0 Then MsgBox(My.Resources.str1147)
        
    End Sub
    ''' <summary>
    ''' Puts the main window into its no-document state, where only the environment and toggle
    ''' settings menus stay enabled. SelectGosa is reset to 2, the value Undo derives as 2 times the
    ''' zoom at a zoom of 1.
    ''' </summary>
    Public Sub ShokiSettei()
        
        'ファイルメニュー
        Dim MDIFrm As MDIForm1 = MDIForm1
        MDIFrm.read_file_menu.Enabled = False
        MDIFrm.read_hpgl_menu.Enabled = False
        
        MDIFrm.overwrite_file_menu.Enabled = False
        MDIFrm.writenew_file_menu.Enabled = False
        '閉じる
        MDIFrm.close_file_menu.Enabled = False
        '編集メニユー
        
        MDIFrm.edit_menu.Enabled = False
        MDIFrm.view_menu.Enabled = False
        'ウインドーメニュー
        MDIFrm.wark_view_menu.Enabled = False
        MDIFrm.tombo_recognition_menu.Enabled = False
        MDIFrm.tombo_recognition_menu.Text = My.Resources.str1243
        '設定メニュー
        
        MDIFrm.cutenv_config_menu.Enabled = False
        MDIFrm.env_config_menu.Enabled = True
        MDIFrm.henshin_config_menu.Enabled = False
        MDIFrm.fig_config_menu.Enabled = False
        MDIFrm.DBprint_config_menu.Enabled = False
        MDIFrm.LayerSetting_config_menu.Enabled = False
        MDIFrm.toggle_setting_menu.Enabled = True
        MDIFrm.window.Enabled = False
        
        bOpenWindow = False
        
        Draw_m.SelectGosa = 2
        
    End Sub
    
    
    
    
    ''' <summary>
    ''' Initialises a memory table on the block starting at Adress. Som, Sof and Noa all start at
    ''' Adress and Bom is BottomM bytes past it. The other pointers and ids are cleared, and
    ''' SHape_Adrs is set to the same start address.
    ''' </summary>
    Public Sub FirstTempMemSet(ByRef MemTable As Memorytable, ByVal Adress As IntPtr, ByRef BottomM As Integer)
        
        MemTable.Som = Adress
        MemTable.Sof = Adress
        MemTable.Soc = IntPtr.Zero
        MemTable.Noa = Adress
        MemTable.Bom = IntPtrExtensions.Increment(Adress, BottomM)
        MemTable.Boe = IntPtr.Zero
        MemTable.Boc = IntPtr.Zero
        MemTable.Gid = 0
        MemTable.cID = 0
        MemTable.Sog = IntPtr.Zero
        MemTable.Bog = IntPtr.Zero
        SHape_Adrs = Adress
    End Sub
    
    ''' <summary>
    ''' Restores a figure from UndoBuf. Flag 1 restores only the zoom and the Kitenx/Kiteny origin.
    ''' Flag 2 also copies the stored data block, memory table, read and WK flags, and (when
    ''' UndoLayerFlag is set) the layer list. Any other Flag value only clears and redraws.
    ''' </summary>
    Public Sub Undo(ByRef Flag As Short)


        ' Only one undo step is held, so undo is disabled and redo is enabled as soon as it runs.
        MDIForm1.undo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items("Undo").Enabled = False
        UndoBuf.UnRedo = False
        MDIForm1.redo_edit_menu.Enabled = True
        MDIForm1.Toolbar1.Items("Redo").Enabled = True
        RedoBuf.UnRedo = True

        Dim nFigID As Short
        Dim oldZoom As Single

        nFigID = Eizumenid
        Eizumenid = UndoBuf.FigId

        ' RedoSet is called after Eizumenid points at the undo target but before any of that
        ' figure's state is overwritten.
        RedoSet(Flag)

        oldZoom = SsRitu
        SsRitu = UndoBuf.ritu

        EDrawObj = UNewfig(Eizumenid)

        SetObjectGraphics(EDrawObj)
        With EDrawObj.CreateGraphics()
            .Clear(System.Drawing.Color.White)
            .Dispose()
        End With

        Select Case Flag
            Case 1
                ' When the undone figure is the active one, its restored zoom is kept after the
                ' final restore and the selection tolerance follows it. Example: a ritu of 1.5
                ' gives a SelectGosa of 3. For another figure the caller's zoom comes back
                ' unchanged.
                If nFigID = UndoBuf.FigId Then
                    oldZoom = UndoBuf.ritu
                    SelectGosa = 2 * oldZoom
                End If

                jele3(Eizumenid).NowRitu = UndoBuf.ritu
                jele3(Eizumenid).Kitenx = UndoBuf.Kitenx
                jele3(Eizumenid).Kiteny = UndoBuf.Kiteny
            Case 2
                If nFigID = UndoBuf.FigId Then
                    oldZoom = UndoBuf.ritu
                    SelectGosa = 2 * oldZoom
                End If

                jele3(Eizumenid).NowRitu = UndoBuf.ritu
                jele3(Eizumenid).Kitenx = UndoBuf.Kitenx
                jele3(Eizumenid).Kiteny = UndoBuf.Kiteny
                ' The raw data is copied into the figure's existing block at Som before Etmemory
                ' is replaced, so the copy lands at the figure's current start address.
                Call SetDataTOmemory(Etmemory(Eizumenid).Som, UndoBuf.Adress, lmemoryspace)
                'メモリーテーブルへ
                Etmemory(Eizumenid) = UndoBuf.Memory

                jele3(Eizumenid).First_Read = UndoBuf.UFirstflag
                jele3(Eizumenid).WK_Flag = UndoBuf.WK_Flag
                jele3(Eizumenid).WK_HL = UndoBuf.WK_HL
                jele3(Eizumenid).WK_VR = UndoBuf.WK_VR

                If UndoLayerFlag = True Then

                    ' The layer flags flip so that a later redo knows whether a layer list was
                    ' restored here.
                    Call CopyLayerListData(UndoLayerTableData, layerTableData(Eizumenid))

                    UndoLayerFlag = False
                    RedoLayerFlag = True

                Else
                    RedoLayerFlag = False
                End If


                GlobalIni()
                ' Button state is refreshed through BottanSet only for the active figure. A figure
                ' in another window just gets the arrow cursor.
                If nFigID <> UndoBuf.FigId Then
                    EDrawObj.Cursor = System.Windows.Forms.Cursors.Arrow
                Else

                    Call BottanSet()
                End If

        End Select

        ' The redraw runs while Eizumenid and SsRitu still refer to the undone figure. The active
        ' figure, zoom and drawing object are restored afterwards.
        DrawDataSet()

        Eizumenid = nFigID
        SsRitu = oldZoom

        EDrawObj = UNewfig(Eizumenid)
        SetObjectGraphics(EDrawObj)

    End Sub
    
End Module
