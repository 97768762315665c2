' Manages part of the plot form: greying the end-head position controls in or out, checking that
' the typed offset keeps the data extents inside the user's width and height, building the legend
' of tools the drawing will use, and searching the layer table by name. makeToolList is the main
' path. It walks every drawing group and element and records which output kinds appear on layers
' that are output. It then fills eight tool slots from the tool setup and default conditions, and
' colours rows of Shape1 to Shape5 from those slots. The code reads and writes shared state such
' as Eizumenid, EiTool, ToolNo, CutterName and Kinds rather than passing values as parameters.
Partial Class PlotFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 最終ヘッド位置調整表示・非表示処理
    ''' </summary>
    ''' <param name="SetEnable">表示可能にするか</param>
    Private Sub EndHeadLocateItemEnable(ByVal SetEnable As Boolean)

        If SetEnable = True Then

            EndHeadLocate_Label.Enabled = True
            EndHeadLocate_Label.ForeColor = System.Drawing.SystemColors.ControlText
            EndHeadLocate_ComboBox.Enabled = True
            EndHeadLocate_ComboBox.BackColor = System.Drawing.SystemColors.Window

            EndHeadLocateOffset_Frame.Enabled = True
            EndHeadLocateOffsetX_Label.Enabled = True
            EndHeadLocateOffsetX_Label.ForeColor = System.Drawing.SystemColors.ControlText
            EndHeadLocateOffsetX_Text.Enabled = True
            EndHeadLocateOffsetX_Text.BackColor = System.Drawing.SystemColors.Window
            EndHeadLocateOffsetXUnit_Label.Enabled = True
            EndHeadLocateOffsetXUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText

            EndHeadLocateOffsetY_Label.Enabled = True
            EndHeadLocateOffsetY_Label.ForeColor = System.Drawing.SystemColors.ControlText
            EndHeadLocateOffsetY_Text.Enabled = True
            EndHeadLocateOffsetY_Text.BackColor = System.Drawing.SystemColors.Window
            EndHeadLocateOffsetYUnit_Label.Enabled = True
            EndHeadLocateOffsetYUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText

        Else

            ' The disabled branch mirrors the enabled one control for control: labels turn Gray,
            ' and the combo box and text boxes turn LightGray.
            EndHeadLocate_Label.Enabled = False
            EndHeadLocate_Label.ForeColor = System.Drawing.Color.Gray
            EndHeadLocate_ComboBox.Enabled = False
            EndHeadLocate_ComboBox.BackColor = System.Drawing.Color.LightGray

            EndHeadLocateOffset_Frame.Enabled = False
            EndHeadLocateOffsetX_Label.Enabled = False
            EndHeadLocateOffsetX_Label.ForeColor = System.Drawing.Color.Gray
            EndHeadLocateOffsetX_Text.Enabled = False
            EndHeadLocateOffsetX_Text.BackColor = System.Drawing.Color.LightGray
            EndHeadLocateOffsetXUnit_Label.Enabled = False
            EndHeadLocateOffsetXUnit_Label.ForeColor = System.Drawing.Color.Gray

            EndHeadLocateOffsetY_Label.Enabled = False
            EndHeadLocateOffsetY_Label.ForeColor = System.Drawing.Color.Gray
            EndHeadLocateOffsetY_Text.Enabled = False
            EndHeadLocateOffsetY_Text.BackColor = System.Drawing.Color.LightGray
            EndHeadLocateOffsetYUnit_Label.Enabled = False
            EndHeadLocateOffsetYUnit_Label.ForeColor = System.Drawing.Color.Gray

        End If

    End Sub

    ''' <summary>
    ''' Values stored in Kinds for each tool slot. makeToolList writes 1 for cutter slots and 2 for
    ''' the test roller as bare numbers, and compares against these names when drawing legend rows.
    ''' </summary>
    Private Enum enumKind As Integer
        Figure = 1
        Roller = 2
        Pen = 3
    End Enum
    ''' <summary>
    ''' Looks up the cutter through FindCutter. When that returns zero or more, it reads column 1 of
    ''' whichever row is current in CondSet.grdPEN; r itself is only tested, never used as a row
    ''' index. On -1 it returns the str1037 resource text and raises fNoCutter, which nothing here
    ''' clears, so one missing cutter leaves the flag set for later callers.
    ''' </summary>
    Private Function GetCutterName(ByRef tagPenNo As Short) As String

        Dim retStr As String
        Dim r As Short

        r = FindCutter(tagPenNo)
        If r > -1 Then
            ' Assigning CurrentCell moves the grid selection to column 1 of the same row, so this
            ' lookup also changes the selection shown in CondSet.
            CondSet.grdPEN.CurrentCell = CondSet.grdPEN.Item(1, CondSet.grdPEN.CurrentCell.RowIndex)
            retStr = CStr(CondSet.grdPEN.CurrentCell.Value)
        Else
            retStr = My.Resources.str1037
            fNoCutter = True
        End If
        GetCutterName = retStr
    End Function
    ''' <summary>
    ''' Tests whether the data extents, shifted by the X and Y offsets typed on the form, stay
    ''' within 0 to UserWidth and 0 to UserHeight. The first failing side shows message 5 and stops.
    ''' Text that does not parse as Single ends the check silently. Nothing is returned, so a caller
    ''' learns of a failure only through the message.
    ''' </summary>
    Private Sub CheckOver()

        Dim fY As Single
        Dim HighestY As Single
        Dim fX As Single
        Dim RightX As Single
        Dim lowestY As Single
        Dim leftX As Single
        Dim tempX As Single

        'マージンも含めた最大値座標
        HighestY = CInt(EtMaxDataArea.Top * 1000) / 1000
        RightX = CInt(EtMaxDataArea.rectRight * 1000) / 1000
        lowestY = CInt(EtMaxDataArea.Bottom * 1000) / 1000
        leftX = CInt(EtMaxDataArea.rectLeft * 1000) / 1000

        'Ｙチェック
        If Single.TryParse(OffsetSettingY_Text.Text, fY) Then
            ' The top edge plus the Y offset must not pass the height: a top of 95 with offset 10
            ' gives 105, which is over a UserHeight of 100, so the message is shown.
            If fY + HighestY > UserHeight Then
                Call CallMsg(5)
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        'Ｘチェック
        If Single.TryParse(OffsetSettingX_Text.Text, fX) Then
            If fX + RightX > UserWidth Then
                Call CallMsg(5)
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        'チェック
        If Single.TryParse(OffsetSettingY_Text.Text, fY) Then
            If fY + lowestY < 0 Then
                Call CallMsg(5)
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        If Single.TryParse(OffsetSettingX_Text.Text, fX) Then
            If fX + leftX < 0 Then
                Call CallMsg(5)
                Exit Sub
            End If
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds the tool legend in three stages. First it scans the drawing for the output kinds that
    ''' occur on output layers. Next it fills the eight ToolNo, CutterName and Kinds slots. Last it
    ''' shows coloured Shape rows for each used slot. All of it runs only when EiCGFlag is 0;
    ''' otherwise the slots and shapes keep whatever they held before.
    ''' </summary>
    Private Sub makeToolList()
        Dim rtn As Short
        Dim fCUT As Boolean         '使用出力
        Dim fVCCUT As Boolean       '使用出力
        Dim fRECUT As Boolean       '使用出力（線幅付き）
        Dim fPOVCUT As Boolean      '使用出力
        Dim ptcnt As Integer
        Dim dummy As String
        Dim dumno As Short
        Dim fTest As Boolean
        Dim idx As Integer
        Dim nOutputMimCount As Integer
        Dim fSP As Boolean          'スタート点（5/10 追加）
        Dim fAUXCUT As Boolean
        Dim fREVCUT As Boolean
        Dim fLoop As Boolean

        fCUT = False
        fTest = False
        fVCCUT = False
        fRECUT = False
        fPOVCUT = False
        fREVCUT = False
        fAUXCUT = False
        fSP = False
        nOutputMimCount = 0

        If EiCGFlag = 0 Then
            If Not EtDataMemAdr.Sog.Equals(IntPtr.Zero) Then
                ElGroupAdr = EtDataMemAdr.Sog
                ' The loop never changes ElGroupAdr itself and ends only when ElGroupAdr reads
                ' IntPtr.Zero after a pass, so it relies on GetGroupData moving ElGroupAdr to the
                ' next group.
                Do
                    GetGroupData()
                    'グループデータがあれば
                    If EtDrawDataGroup.uiCount > 0 Then
                        ElMimAdr = EtDrawDataGroup.Lpstart
                        lNowMimAdr = ElMimAdr
                        ' Elements in a group are followed as a chain. ElMimAdr starts at the
                        ' group's Lpstart and moves to each header's Lpafter, while lNowMimAdr and
                        ' ElNowMimCounter keep the address and 1-based position of the element
                        ' being read.
                        For idx = 1 To EtDrawDataGroup.uiCount Step 1
                            ElNowMimCounter = idx

                            ' ElSkipMimCounts is reset for every element. The inner Do While ends
                            ' with an unconditional Exit Do, so its body runs exactly once per
                            ' element whether the layer is output or not.
                            ElSkipMimCounts = 0
                            fLoop = True
                            Do While fLoop
                                lNowMimAdr = ElMimAdr

                                '次の図形までポジション移動（次の図形の先頭アドレスある)
                                GetMim2(EtDrawDataHeader, ElMimAdr)

                                '次のポジションまで移動
                                ElDataAdr = EtDrawDataHeader.Lpstart
                                'データエレメントの有効確認
                                Call GetEle2(EtDrawDataElement, ElDataAdr)

                                ' Only elements whose layer is output in the current drawing's
                                ' layer table set a kind flag; the rest are counted as skipped and
                                ' passed over.
                                If LayerDataEdit.CheckLayerOutputFromLayerID(EtDrawDataElement.uiLayerID, layerTableData(Eizumenid)) = True Then
                                    fLoop = False

                                    'データエレメント有効
                                    If EtDrawDataElement.Uiflag \ 2 = 0 Then
                                        fCUT = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 1 Then
                                        fVCCUT = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 2 Then
                                        fRECUT = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 3 Then
                                        fPOVCUT = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 4 Then
                                        fAUXCUT = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 5 Then
                                        fSP = True
                                    ElseIf EtDrawDataElement.Uiflag \ 2 = 6 Then
                                        fTest = True
                                    ElseIf (EtDrawDataElement.Uiflag \ 2 = 7) Or (EtDrawDataElement.Uiflag = 15) Then
                                        fREVCUT = True
                                    End If
                                Else
                                    If ElSkipMimCounts >= Integer.MaxValue - 1 Then
                                        Exit Do
                                    End If
                                    ElSkipMimCounts += 1
                                End If
                                ' The next address is taken from the header even for skipped
                                ' elements, so the For loop still steps through every element of
                                ' the group.
                                ElMimAdr = EtDrawDataHeader.Lpafter
                                Exit Do
                            Loop

                        Next
                    End If
                Loop While Not ElGroupAdr.Equals(IntPtr.Zero)
            End If         'データがあれば

            'カットデータがあればパラメータで登録分の一覧
            For ptcnt = 0 To 7
                ' All eight slots are cleared before filling. Slot n holds tool number n+1, and
                ' the later stages treat a nonzero ToolNo as a slot already taken.
                ToolNo(ptcnt) = 0
                CutterName(ptcnt) = ""
                Kinds(ptcnt) = 0
            Next

            Call dbOpen()

            ' Only the first of the six EiTool positions that holds 9022 is used.
            If fTest Then
                idx = 0
                For ptcnt = 0 To 5
                    If EiTool(ptcnt) = 9022 Then
                        ' The test roller takes the slot of the matching EiTool position. For
                        ' example, EiTool(2) = 9022 fills slot 2 with ToolNo 3. Kinds 2 is
                        ' enumKind.Roller.
                        idx = ptcnt
                        CutterName(idx) = My.Resources.str0569
                        ToolNo(idx) = idx + 1
                        Kinds(idx) = 2
                        Exit For
                    End If
                Next
            End If

            ptcnt = 0
            If fCUT Then
                ' DefaultCondition is read as a list that ends at the first entry whose Press is
                ' 0, so an empty list adds nothing. Each entry fills slot PenNo - 1 only while
                ' that slot is empty, so the test roller and earlier entries keep their slots: two
                ' entries with PenNo 3 leave slot 2 with the first entry's cutter name.
                Do Until DefaultCondition(ptcnt).Press = 0
                    ' GetCutterName runs even when the slot is already taken, so fNoCutter can be
                    ' raised by an entry that is then discarded.
                    dummy = GetCutterName(DefaultCondition(ptcnt).CutNo)
                    If ToolNo(DefaultCondition(ptcnt).PenNo - 1) = 0 Then
                        CutterName(DefaultCondition(ptcnt).PenNo - 1) = dummy
                        ToolNo(DefaultCondition(ptcnt).PenNo - 1) = DefaultCondition(ptcnt).PenNo
                        Kinds(DefaultCondition(ptcnt).PenNo - 1) = 1
                    End If
                    ptcnt += 1
                Loop
            End If
            ' The minimum-R cutter is added only when its press, tool number, cutter ID and PORCUT
            ' are all nonzero. It follows the same first-come rule on slot MinRToolNo - 1, with
            ' kind Figure.
            If Etmemory(Eizumenid).MinRPress <> 0 Then
                If (Etmemory(Eizumenid).MinRToolNo <> 0 And Etmemory(Eizumenid).MinRCutterId <> 0 And Etmemory(Eizumenid).PORCUT <> 0) Then
                    dummy = GetCutterName(Etmemory(Eizumenid).MinRCutterId)
                    If ToolNo(Etmemory(Eizumenid).MinRToolNo - 1) = 0 Then
                        CutterName(Etmemory(Eizumenid).MinRToolNo - 1) = dummy
                        ToolNo(Etmemory(Eizumenid).MinRToolNo - 1) = Etmemory(Eizumenid).MinRToolNo
                        Kinds(Etmemory(Eizumenid).MinRToolNo - 1) = 1
                    End If
                End If
            End If

            ' When any non-cut kind occurs, the first EiTool position holding 9001 becomes the pen
            ' slot. Unlike the cutter stages, it does not test ToolNo first, so it replaces a
            ' cutter or roller already in that slot.
            If fVCCUT Or fRECUT Or fAUXCUT Or fSP Or fREVCUT Then
                For ptcnt = 0 To 5
                    If EiTool(ptcnt) = 9001 Then
                        CutterName(ptcnt) = My.Resources.str0319
                        ToolNo(ptcnt) = ptcnt + 1
                        Kinds(ptcnt) = enumKind.Pen
                        Exit For
                    End If
                Next
            End If

            '全てのペンを最初のペンの値とする
            Dim pName As String = ""
            Dim pNo As Short = 0
            Dim fAllPen As Boolean = False
            ' With EfAllPen the same 9001 slot is switched to kind Figure, overwriting the Pen
            ' kind set just above. The display loop then draws it through the Figure branch, which
            ' also adds the combined pen row.
            If EfAllPen Then
                For ptcnt = 0 To 5
                    If EiTool(ptcnt) = 9001 Then
                        pName = My.Resources.str0319
                        pNo = ptcnt + 1
                        ToolNo(ptcnt) = ptcnt + 1
                        Kinds(ptcnt) = enumKind.Figure
                        Exit For
                    End If
                Next
            End If


            ' i is the next free legend row in Shape1 to Shape5 and advances only when a row is
            ' drawn, so rows are packed with no gaps for empty slots: slots 0 and 3 in use give
            ' rows 0 and 1. Shapes are only made visible here, never hidden.
            Dim i As Integer = 0

            For ptcnt = 0 To 7
                If ToolNo(ptcnt) <> 0 Then

                    '-----------------------------------------------------------------------------------
                    '形状
                    If Kinds(ptcnt) = enumKind.Figure Then
                        ' Once the combined pen row has been drawn, fAllPen is True and later
                        ' Figure slots draw nothing, so with EfAllPen only the first Figure slot
                        ' gets a cutter row.
                        If Not fAllPen Then
                            ' A cutter row uses the LayerData(0) colour in all five shapes.
                            Shape1.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape1.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape1.Item(i).Visible = True

                            Shape2.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape2.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape2.Item(i).Visible = True

                            Shape3.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape3.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape3.Item(i).Visible = True

                            Shape4.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape4.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape4.Item(i).Visible = True

                            Shape5.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape5.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(0).Color)
                            Shape5.Item(i).Visible = True

                            i += 1
                        End If

                        '-----------------------------------------------------------------------------------
                        'ペン
                        If EfAllPen Then

                            ' The combined pen row is drawn once, right after the first Figure
                            ' row, and only if some pen kind occurred. Each shape shows one kind,
                            ' and the LayerData index equals that kind's Uiflag \ 2 code: 1 for
                            ' fVCCUT, 2 for fRECUT, 4 for fAUXCUT, 5 for fSP and 7 for fREVCUT.
                            If Not fAllPen Then
                                fAllPen = True
                                If (fVCCUT Or fRECUT Or fAUXCUT Or fSP Or fREVCUT) Then
                                    If (fVCCUT) Then
                                        Shape1.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(1).Color)
                                        Shape1.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(1).Color)
                                        Shape1.Item(i).Visible = True
                                    End If
                                    If (fRECUT) Then
                                        Shape2.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(2).Color)
                                        Shape2.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(2).Color)
                                        Shape2.Item(i).Visible = True
                                    End If
                                    If (fAUXCUT) Then
                                        Shape3.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(4).Color)
                                        Shape3.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(4).Color)
                                        Shape3.Item(i).Visible = True
                                    End If
                                    If (fSP) Then
                                        Shape4.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(5).Color)
                                        Shape4.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(5).Color)
                                        Shape4.Item(i).Visible = True
                                    End If

                                    If (fREVCUT) Then
                                        Shape5.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(7).Color)
                                        Shape5.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(7).Color)
                                        Shape5.Item(i).Visible = True
                                    End If
                                    i += 1
                                End If
                            End If
                        End If

                    '-----------------------------------------------------------------------------------
                    'ローラー
                    ElseIf Kinds(ptcnt) = enumKind.Roller Then
                        '=================================================================================
                        Shape1.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        ' A roller row uses LayerData(6), the index equal to code 6 that set
                        ' fTest, in all five shapes.
                        Shape1.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape1.Item(i).Visible = True

                        Shape2.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape2.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape2.Item(i).Visible = True

                        Shape3.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape3.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape3.Item(i).Visible = True

                        Shape4.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape4.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape4.Item(i).Visible = True

                        Shape5.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape5.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(6).Color)
                        Shape5.Item(i).Visible = True

                        i += 1
                    ElseIf Kinds(ptcnt) = enumKind.Pen Then

                        ' A Pen slot shows only the shapes whose kind occurred, with the same
                        ' layer indices as the combined pen row, and still uses up one row index.
                        If (fVCCUT) Then
                            Shape1.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(1).Color)
                            Shape1.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(1).Color)
                            Shape1.Item(i).Visible = True
                        End If
                        If (fRECUT) Then
                            Shape2.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(2).Color)
                            Shape2.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(2).Color)
                            Shape2.Item(i).Visible = True
                        End If
                        If (fAUXCUT) Then
                            Shape3.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(4).Color)
                            Shape3.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(4).Color)
                            Shape3.Item(i).Visible = True
                        End If
                        If (fSP) Then
                            Shape4.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(5).Color)
                            Shape4.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(5).Color)
                            Shape4.Item(i).Visible = True
                        End If
                        If (fREVCUT) Then
                            Shape5.Item(i).FillColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(7).Color)
                            Shape5.Item(i).BorderColor = ColorTranslator.FromOle(jele3(Eizumenid).LayerData(7).Color)
                            Shape5.Item(i).Visible = True
                        End If

                        i += 1
                    End If
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' レイヤーの使用状況を取得する
    ''' </summary>
    ''' <param name="SearchLayerName">検索するレイヤー名</param>
    ''' <returns>存在するならTrue</returns>
    Public Function LayerSearch(ByVal SearchLayerName As String) As Boolean

        '-----------------------------------------------------------------------------------------------------
        '初期化
        LayerSearch = False
        Dim idx As Short = 0

        '-----------------------------------------------------------------------------------------------------
        'LayerTableの読み込み
        Dim layercount As Short = layerTableData(Eizumenid).Count - 1
        ' Compares every entry of the current drawing's layer table with the = operator and does
        ' not leave early; any match makes the result True. With an empty table layercount is -1,
        ' the loop does not run, and the result stays False.
        For idx = 0 To layercount
            '-------------------------------------------------------------------------------------------------
            '選択されているレイヤー名か？
            If layerTableData(Eizumenid).Item(idx).layerName = SearchLayerName Then
                LayerSearch = True
            End If
        Next

    End Function

    ''' <summary>
    ''' Signatures for delegates that take a radio button with a Boolean, and a label with a string;
    ''' declaring them creates no instances.
    ''' </summary>
    Public Delegate Sub delegate_RadioButton(ByVal btn As RadioButton, ByVal bool As Boolean)
    Public Delegate Sub delegate_setText(ByVal txt As Label, ByVal str As String)
End Class
