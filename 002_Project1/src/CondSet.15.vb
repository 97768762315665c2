' Builds the condition-setting form's tab pages from the shared configuration (CFGFileData,
' INIFileData) and from the pen grid grdPEN, and maps unit-kind IDs and blade names back to table
' positions. The page-setup routines set captions from string resources, fill combo boxes and grid
' columns with unit, tool and pen names, and show or hide controls according to configuration
' flags. SetTabPage_BaseSettingView calls SetConditionsDataGridView, so the condition grid is
' rebuilt every time the base page is set up. The blade lists on the base and detail pages are
' both read from grdPEN, so that grid must already hold its rows before either page is set up.
Partial Class CondSet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Linear search of CFGFileData.Tool.UnitKind for the first entry whose ID equals UnitKindID.
    ''' It returns that position, or -1 when the ID is below 1, the table is empty or nothing
    ''' matches. For example, if UnitKind(2).ID is 5, an ID of 5 returns 2.
    ''' </summary>
    Public Function getUnitKindIndexFromID(ByVal UnitKindID As Short) As Short
        getUnitKindIndexFromID = -1

        ' IDs of zero or below are rejected before the table is read, so they always give -1.
        If UnitKindID < 1 Then Exit Function

        If (CFGFileData.Tool.NumberOfUnitKind > 0) Then
            Dim j As Integer
            ' The first match wins, so if two entries share an ID, the lower position is returned.
            For j = 0 To CFGFileData.Tool.NumberOfUnitKind - 1
                If (CFGFileData.Tool.UnitKind(j).ID = UnitKindID) Then
                    getUnitKindIndexFromID = j
                    Exit For
                End If
            Next j
        End If
    End Function

    ''' <summary>
    ''' Same search as getUnitKindIndexFromID, but matches UnitKindResID against each entry's Name
    ''' field. It gives -1 when the table is empty or there is no match. There is no lower-bound
    ''' check here, so any value can be compared.
    ''' </summary>
    Public Function getUnitKindIndexFromResID(ByVal UnitKindResID As Short) As Short
        getUnitKindIndexFromResID = -1

        If (CFGFileData.Tool.NumberOfUnitKind > 0) Then
            Dim j As Integer
            For j = 0 To CFGFileData.Tool.NumberOfUnitKind - 1
                If CFGFileData.Tool.UnitKind(j).Name = UnitKindResID Then
                    getUnitKindIndexFromResID = j
                    Exit For
                End If
            Next j
        End If
    End Function

    ''' <summary>
    ''' Scans the rows of grdPEN for a pen-name cell equal to BladeName and returns that row's
    ''' pen-number cell as a Short. It returns 0 when the grid does not exist, the name is empty or
    ''' no row matches, so callers cannot tell 0 as a real pen number from "not found".
    ''' </summary>
    Public Function getBladeIDFromName(ByVal BladeName As String) As Short
        Dim i As Integer

        getBladeIDFromName = 0

        If (grdPEN Is Nothing) Then Exit Function
        If (BladeName = "") Then Exit Function

        For i = 0 To grdPEN.Rows.Count - 1
            If (grdPEN.Item(grdPEN_PENNAME_Column.Index, i).Value = BladeName) Then
                ' CShort throws if the pen-number cell cannot be converted, for example if it
                ' holds non-numeric text. Only the first matching row is used.
                getBladeIDFromName = CShort(grdPEN.Item(grdPEN_PENNO_Column.Index, i).Value)
                Exit For
            End If
        Next i

    End Function

    '----------------------------------------------------------
    ' 機能      : 基本設定ページの表示設定をする
    '----------------------------------------------------------
    Private Sub SetTabPage_BaseSettingView()
        ' Sets the base-settings page: localized captions, the station (unit) combo, the condition
        ' grid, the work-thickness input state and the machine-info button.
        Dim s As String
        Dim iUnit As Short

        TabPage_BaseSetting.Text = My.Resources.str0677

        BaseStation_Label.Text = My.Resources.str0674
        BaseTool_Label.Text = My.Resources.str0331
        WorkThickness_Label.Text = My.Resources.str0673

        MachineInfo_Button.Text = My.Resources.str0908

        Cond_Add_Button.Text = My.Resources.str0698
        Cond_Del_Button.Text = My.Resources.str0697
        Cond_Up_Button.Text = My.Resources.str0815
        Cond_Down_Button.Text = My.Resources.str0816

        ' Both the thickness box and the station list are cleared so that calling this again
        ' starts from an empty page.
        WorkThickness_Text.Text = ""
        BaseStation_Combo.Items.Clear()
        'コンボボックスに登録ユニット登録
        If (CFGFileData.Tool.UnitSelect) Then
            UnitUse_ToolNameList.Clear()
            For iUnit = 0 To CFGFileData.Tool.NumberOfUnit - 1
                s = GetStrResID(CFGFileData.Tool.UnitData(iUnit).Name)
                BaseStation_Combo.Items.Add(s)
            Next iUnit
        Else
            setBaseTool_Combo(0)
        End If
        ' Nothing starts selected, and the tool combo is disabled until a selection elsewhere
        ' enables it.
        BaseStation_Combo.SelectedIndex = -1
        BaseTool_Combo.SelectedIndex = -1
        setComboEnabled(BaseTool_Combo, False)

        'コンディションの datagridview
        SetConditionsDataGridView()

        ' When WorkThicknessSet is off, the thickness box is disabled and its labels are greyed.
        ' Otherwise the standard system colours are restored, so repeated calls move cleanly
        ' between the two states.
        If (Not (CFGFileData.Config.WorkThicknessSet)) Then
            WorkThickness_Label.ForeColor = System.Drawing.Color.Gray
            WorkThickness_Text.BackColor = System.Drawing.Color.LightGray
            WorkThickness_Text.Enabled = False
            WorkThicknessUnit_Label.ForeColor = System.Drawing.Color.Gray
        Else
            WorkThickness_Label.ForeColor = System.Drawing.SystemColors.ControlText
            WorkThickness_Text.BackColor = System.Drawing.SystemColors.Window
            WorkThickness_Text.Enabled = True
            WorkThicknessUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText

        End If

        ' 機械情報設定可否
        If (CFGFileData.Config.ToolInfoGet = 0) And (CFGFileData.Config.WorkThicknessGet = 0) Then
            MachineInfo_Button.Visible = False
        Else
            MachineInfo_Button.Visible = True
        End If

        ' 機械と通信できない条件の場合は機械情報設定ボタンを使用不可にする
        If INIFileData.Communication.PortType <> "LAN" Then
            MachineInfo_Button.Enabled = False
        Else
            MachineInfo_Button.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Lays out Conditions_DataGrid: fixed column widths, hidden unit and tool columns, localized
    ''' headers, and the item lists of its combo-box columns. Cell values in a combo-box column must
    ''' match one of its items to display, so the lists are rebuilt here from the current
    ''' configuration and pen grid.
    ''' </summary>
    Private Sub SetConditionsDataGridView()
        Dim i As Integer
        Dim s As String
        Dim colDataPenNames As List(Of String)

        ' Sets the shared DispProcess flag to True while the grid is rebuilt; this method does not
        ' clear it.
        DispProcess = True

        Conditions_DataGrid.Enabled = True
        Conditions_DataGrid.Columns(OutputNum_Column.Index).Width = 45
        Conditions_DataGrid.Columns(Unit_Column.Index).Width = 90
        Conditions_DataGrid.Columns(Tool_Column.Index).Width = 110
        Conditions_DataGrid.Columns(Blade_Column.Index).Width = 140
        Conditions_DataGrid.Columns(Press_Column.Index).Width = 55
        Conditions_DataGrid.Columns(ZPos_Column.Index).Width = 50
        Conditions_DataGrid.Columns(Speed_Column.Index).Width = 40
        Conditions_DataGrid.Columns(CuttingCount_Column.Index).Width = 40
        Conditions_DataGrid.Columns(UpDownCut_Column.Index).Width = 85
        Conditions_DataGrid.Columns(Rpm_Column.Index).Width = 40
        Conditions_DataGrid.Columns(ZSpeed_Column.Index).Width = 55
        Conditions_DataGrid.Columns(VUncut_Column.Index).Width = 60
        Conditions_DataGrid.Columns(VOffset_Column.Index).Width = 60

        ' The unit and tool columns are hidden but still get headers and, for units, items, so
        ' their cell values stay valid.
        Conditions_DataGrid.Columns(Unit_Column.Index).Visible = False
        Conditions_DataGrid.Columns(Tool_Column.Index).Visible = False

        ' Users cannot resize columns or rows, or delete rows with the keyboard. Row removal
        ' therefore has to go through code such as the delete button.
        Conditions_DataGrid.AllowUserToResizeColumns = False
        Conditions_DataGrid.AllowUserToResizeRows = False
        Conditions_DataGrid.AllowUserToDeleteRows = False

        ' Programmatic sort mode stops a header click from re-ordering rows by itself. Any sorting
        ' must be done in code, which keeps row order under program control.
        For Each c As DataGridViewColumn In Conditions_DataGrid.Columns
            c.SortMode = DataGridViewColumnSortMode.Programmatic
        Next

        Conditions_DataGrid.Columns(OutputNum_Column.Index).HeaderCell.Value = My.Resources.str0803
        Conditions_DataGrid.Columns(Unit_Column.Index).HeaderCell.Value = My.Resources.str0674
        Conditions_DataGrid.Columns(Tool_Column.Index).HeaderCell.Value = My.Resources.str0331
        Conditions_DataGrid.Columns(Blade_Column.Index).HeaderCell.Value = My.Resources.str0330
        Conditions_DataGrid.Columns(Press_Column.Index).HeaderCell.Value = My.Resources.str0323
        Conditions_DataGrid.Columns(ZPos_Column.Index).HeaderCell.Value = My.Resources.str0332
        Conditions_DataGrid.Columns(Speed_Column.Index).HeaderCell.Value = My.Resources.str0324
        Conditions_DataGrid.Columns(CuttingCount_Column.Index).HeaderCell.Value = My.Resources.str0329
        Conditions_DataGrid.Columns(UpDownCut_Column.Index).HeaderCell.Value = My.Resources.str0333
        Conditions_DataGrid.Columns(Rpm_Column.Index).HeaderCell.Value = My.Resources.str0334
        Conditions_DataGrid.Columns(ZSpeed_Column.Index).HeaderCell.Value = My.Resources.str0335
        Conditions_DataGrid.Columns(VUncut_Column.Index).HeaderCell.Value = My.Resources.str1462
        Conditions_DataGrid.Columns(VOffset_Column.Index).HeaderCell.Value = My.Resources.str1463

        ' The up/down-cut column offers exactly two choices. A cell's choice maps to its position
        ' in this list (0 or 1), so the order of these two adds matters.
        UpDownCut_Column.Items.Clear()
        UpDownCut_Column.Items.Add(My.Resources.str1268)
        UpDownCut_Column.Items.Add(My.Resources.str1269)

        colDataPenNames = New List(Of String)

        Unit_Column.Items.Clear()
        'コンボボックスに登録するユニット
        If (CFGFileData.Tool.UnitSelect) Then
            colDataPenNames.Clear()
            For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                s = GetStrResID(CFGFileData.Tool.UnitData(i).Name)
                Unit_Column.Items.Add(s)
            Next i
        End If

        Blade_Column.Items.Clear()
        'コンボボックスに登録するピン
        For i = 0 To grdPEN.Rows.Count - 1
            If (grdPEN.Item(grdPEN_PENNAME_Column.Index, i).Value <> "") Then
                Blade_Column.Items.Add(grdPEN.Item(grdPEN_PENNAME_Column.Index, i).Value)
            End If
        Next i
    End Sub

    '----------------------------------------------------------
    ' 機能      : 詳細設定ページの表示設定をする
    '----------------------------------------------------------
    Private Sub SetTabPage_DetailSettingView()



        ' Sets the detail-settings page: captions for circle, minimum-diameter, start-offset and
        ' flute options, arc-angle correction rows sized to the unit count, and the
        ' minimum-diameter unit, tool and blade lists.
        Dim s As String
        Dim i As Integer

        TabPage_DetailSetting.Text = My.Resources.str0675

        ' 円自動ｶｯﾄ時の角度
        CutAngleForCircle_Frame.Text = My.Resources.str0557
        CutAngleForCircle_360_Option.Text = My.Resources.str0558
        CutAngleForCircle_390_Option.Text = My.Resources.str0559

        ' 最少径
        MinDiameter_Label.Text = My.Resources.str0317
        MinArcRadius_Label.Text = My.Resources.str0318

        ' 最少径出力条件
        MinDiameterOutputCondition_Frame.Text = My.Resources.str0683
        MinDiameterToolUnit_Label.Text = My.Resources.str0674
        MinDiameterTool_Label.Text = My.Resources.str0331
        MinDiameterBlade_Label.Text = My.Resources.str0321
        MinDiameterPress_Label.Text = My.Resources.str0323
        MinDiameterPressUnit_Label.Visible = True
        MinDiameterZPos_Label.Text = My.Resources.str0332
        MinDiameterSpeed_Label.Text = My.Resources.str0324
        MinDiameterZSpeed_Label.Text = My.Resources.str0335
        MinDiameterOutputPen_Label.Text = My.Resources.str0319
        MinDiameterOutputCut_Label.Text = My.Resources.str0320
        MinDiameterToolNum_Label.Text = My.Resources.str0322

        ' スタート位置ペン圧補正
        StartPenPressCorrect_Check.Text = My.Resources.str0406

        'スタート位置ペン圧補正(PenOffSet)
        StartPenPressCorrect_Label.Text = My.Resources.str0409


        ' 円弧自動カットの設定項目
        ArcCutSpeed_Check.Text = My.Resources.str1408

        ' The arc-cut speed controls are only ever hidden here; nothing in this method makes them
        ' visible again.
        If CFGFileData.Config.ArcCutEnable = False Then
            ArcCutSpeed_Flame.Visible = False
            ArcCutSpeed_Label.Visible = False
            ArcCutSpeed_Check.Visible = False
            ArcCutSpeed_Text.Visible = False
        End If

        ' 円弧角度補正
        CircleThetaCorrectFrame.Visible = False

        ' 円弧角度補正の設定を表示するか否か
        CircleThetaCorrect_Check.Visible = False

        CircleThetaCorrectSita1Label.Visible = False
        CircleThetaCorrectSita2Label.Visible = False
        CircleThetaCorrectSita3Label.Visible = False
        CircleThetaCorrectSita4Label.Visible = False
        CircleThetaCorrectSita5Label.Visible = False
        CircleThetaCorrectSita6Label.Visible = False
        CircleThetaCorrectSita7Label.Visible = False

        CircleThetaCorrectHead1Label.Visible = False
        CircleThetaCorrectSitaHead1Text1.Visible = False
        CircleThetaCorrectSitaHead1Text2.Visible = False
        CircleThetaCorrectSitaHead1Text3.Visible = False
        CircleThetaCorrectSitaHead1Text4.Visible = False
        CircleThetaCorrectSitaHead1Text5.Visible = False
        CircleThetaCorrectSitaHead1Text6.Visible = False
        CircleThetaCorrectSitaHead1Text7.Visible = False

        CircleThetaCorrectHead2Label.Visible = False
        CircleThetaCorrectSitaHead2Text1.Visible = False
        CircleThetaCorrectSitaHead2Text2.Visible = False
        CircleThetaCorrectSitaHead2Text3.Visible = False
        CircleThetaCorrectSitaHead2Text4.Visible = False
        CircleThetaCorrectSitaHead2Text5.Visible = False
        CircleThetaCorrectSitaHead2Text6.Visible = False
        CircleThetaCorrectSitaHead2Text7.Visible = False

        CircleThetaCorrectHead3Label.Visible = False
        CircleThetaCorrectSitaHead3Text1.Visible = False
        CircleThetaCorrectSitaHead3Text2.Visible = False
        CircleThetaCorrectSitaHead3Text3.Visible = False
        CircleThetaCorrectSitaHead3Text4.Visible = False
        CircleThetaCorrectSitaHead3Text5.Visible = False
        CircleThetaCorrectSitaHead3Text6.Visible = False
        CircleThetaCorrectSitaHead3Text7.Visible = False

        '複数ユニットの時は円弧角度補正画面に
        If (CFGFileData.Tool.NumberOfUnit >= 2) Then
            CircleThetaCorrectFrame.Visible = True

            ' 表示有り時の処理
            ' 円弧角度補正の設定を表示するか否か
            CircleThetaCorrect_Check.Visible = True

            CircleThetaCorrectSita1Label.Visible = True
            CircleThetaCorrectSita2Label.Visible = True
            CircleThetaCorrectSita3Label.Visible = True
            CircleThetaCorrectSita4Label.Visible = True
            CircleThetaCorrectSita5Label.Visible = True
            CircleThetaCorrectSita6Label.Visible = True
            CircleThetaCorrectSita7Label.Visible = True

            CircleThetaCorrectHead1Label.Visible = True
            CircleThetaCorrectSitaHead1Text1.Visible = True
            CircleThetaCorrectSitaHead1Text2.Visible = True
            CircleThetaCorrectSitaHead1Text3.Visible = True
            CircleThetaCorrectSitaHead1Text4.Visible = True
            CircleThetaCorrectSitaHead1Text5.Visible = True
            CircleThetaCorrectSitaHead1Text6.Visible = True
            CircleThetaCorrectSitaHead1Text7.Visible = True

            CircleThetaCorrectHead1Label.Text = GetStrResID(CFGFileData.Tool.UnitData(1).Name)
        End If

        If (CFGFileData.Tool.NumberOfUnit >= 3) Then
            CircleThetaCorrectHead2Label.Visible = True
            CircleThetaCorrectSitaHead2Text1.Visible = True
            CircleThetaCorrectSitaHead2Text2.Visible = True
            CircleThetaCorrectSitaHead2Text3.Visible = True
            CircleThetaCorrectSitaHead2Text4.Visible = True
            CircleThetaCorrectSitaHead2Text5.Visible = True
            CircleThetaCorrectSitaHead2Text6.Visible = True
            CircleThetaCorrectSitaHead2Text7.Visible = True

            CircleThetaCorrectHead2Label.Text = GetStrResID(CFGFileData.Tool.UnitData(2).Name)
        End If

        If (CFGFileData.Tool.NumberOfUnit >= 4) Then

            CircleThetaCorrectHead3Label.Visible = True
            CircleThetaCorrectSitaHead3Text1.Visible = True
            CircleThetaCorrectSitaHead3Text2.Visible = True
            CircleThetaCorrectSitaHead3Text3.Visible = True
            CircleThetaCorrectSitaHead3Text4.Visible = True
            CircleThetaCorrectSitaHead3Text5.Visible = True
            CircleThetaCorrectSitaHead3Text6.Visible = True
            CircleThetaCorrectSitaHead3Text7.Visible = True

            CircleThetaCorrectHead3Label.Text = GetStrResID(CFGFileData.Tool.UnitData(3).Name)

        End If

        ' 円弧角度補正の角度、ラベルを設定する
        If CFGFileData.Config.ArcThetaNum = 6 Then 'TYP6用
            CircleThetaCorrectSita1Label.Text = My.Resources.str1379
            CircleThetaCorrectSita2Label.Text = My.Resources.str1380
            CircleThetaCorrectSita3Label.Text = My.Resources.str1386
            CircleThetaCorrectSita4Label.Text = My.Resources.str1383
            CircleThetaCorrectSita5Label.Text = My.Resources.str1384
            CircleThetaCorrectSita6Label.Text = My.Resources.str1385

            CircleThetaCorrectSita7Label.Visible = False
            CircleThetaCorrectSitaHead1Text7.Visible = False
            CircleThetaCorrectSitaHead2Text7.Visible = False
            CircleThetaCorrectSitaHead3Text7.Visible = False

        ElseIf CFGFileData.Config.ArcThetaNum = 7 Then 'TYP7用 円弧角度補正の角度、ラベルを設定する
            CircleThetaCorrectSita1Label.Text = My.Resources.str1379
            CircleThetaCorrectSita2Label.Text = My.Resources.str1380
            CircleThetaCorrectSita3Label.Text = My.Resources.str1381
            CircleThetaCorrectSita4Label.Text = My.Resources.str1382
            CircleThetaCorrectSita5Label.Text = My.Resources.str1383
            CircleThetaCorrectSita6Label.Text = My.Resources.str1384
            CircleThetaCorrectSita7Label.Text = My.Resources.str1385

        End If

        ' 補正カットを行う径幅の最小値
        CircleCutCountDiameter_Label.Text = My.Resources.str0368

        ' 円の補正カット指定時のカット原点+α回転数
        CircleCutCountPlusCutTimes_Label.Text = My.Resources.str0405

        ' 円の補正カット時のカット原点+α回転数の単位
        CircleCutCountPlusCutTimesUnit_Label.Text = My.Resources.str0395

        ' フルート形状
        Flute_Check.Text = My.Resources.str1413
        Flute_Label1.Text = My.Resources.str1414
        FlutePress_Label.Text = My.Resources.str0323
        FluteZPos_Label.Text = My.Resources.str0332
        Flute_Label2.Text = My.Resources.str1415
        FluteDeg_Label.Text = My.Resources.str1416
        FluteSpeed_Label.Text = My.Resources.str0324

        ' Only the "JP" and "EN" languages pick a flute diagram. For any other AppLang value, the
        ' image is left unchanged.
        If AppLang = "JP" Then
            Flute_Image.Image = My.Resources.Flute_CondUI_JP
        ElseIf AppLang = "EN" Then
            Flute_Image.Image = My.Resources.Flute_CondUI_EN
        End If


        'カット出力優先にて使用しないため非表示
        MinDiameterToolNum_Label.Visible = False
        MinDiameterToolNum_Text.Visible = False

        '最小値出力条件のペンorカットを非表示に
        MinDiameterOutput_Frame.Visible = False
        MinDiameterOutputPen_Label.Visible = False
        MinDiameterOutputCut_Label.Visible = False

        ' 最小径出力ユニットリスト
        Dim colDataUnitNames As List(Of String)
        colDataUnitNames = New List(Of String)

        ' 最小径出力
        MinDiameterToolUnit_ComboBox.Items.Clear()
        If (CFGFileData.Tool.UnitSelect) Then
            UnitUse_ToolNameList.Clear()
            colDataUnitNames.Clear()
            UnitUse_ToolNameList.Add(colDataUnitNames)
            For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                s = GetStrResID(CFGFileData.Tool.UnitData(i).Name)
                MinDiameterToolUnit_ComboBox.Items.Add(s)
                UnitUse_ToolNameList.Add(New List(Of String)(colDataUnitNames))
            Next i
        End If

        ' No unit is preselected for minimum-diameter output.
        MinDiameterToolUnit_ComboBox.SelectedIndex = -1

        ' 最小径出力工具コンボボックス
        Dim toolIDX As Integer

        ' The tool combo starts with a single empty entry, so "no tool" can be chosen. Per-unit
        ' tool names are collected separately in UnitUse_ToolNameList.
        MinDiameterTool_ComboBox.Items.Clear()
        MinDiameterTool_ComboBox.Items.Add(String.Empty)

        ' For unit i, every tool enabled in UnitData(i).SelectTool is added to entry i of
        ' UnitUse_ToolNameList, except tools recognised by PlotModule as V-cut or milling tools.
        ' This loop assumes the list was filled in the block above under the same UnitSelect
        ' condition.
        If (CFGFileData.Tool.UnitSelect) Then
            For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                ' 工具リストの対応ユニット工具のリストを作成
                For toolIDX = 0 To CFGFileData.Tool.NumberOfTool - 1
                    If (CFGFileData.Tool.UnitData(i).SelectTool(toolIDX) = True) Then
                        '電動ナイフの場合、工具選択肢から削除 2021/06/01
                        If PlotModule.IsVCutToolResID(CFGFileData.Tool.ToolData(toolIDX).Name) = True Then
                            Continue For
                        End If

                        If PlotModule.IsMillingToolResID(CFGFileData.Tool.ToolData(toolIDX).Name) = True Then
                            Continue For
                        End If

                        UnitUse_ToolNameList.Item(i).Add(GetStrResID(CFGFileData.Tool.ToolData(toolIDX).Name))
                    End If
                Next
            Next
        End If

        ' The blade list uses the same source and filter as the condition grid's blade column. If
        ' no pen has a name, one resource entry is added, so the combo is never empty.
        MinDiameterBlade_Combo.Items.Clear()
        For i = 0 To grdPEN.Rows.Count - 1
            If (grdPEN.Item(grdPEN_PENNAME_Column.Index, i).Value <> "") Then
                MinDiameterBlade_Combo.Items.Add(grdPEN.Item(grdPEN_PENNAME_Column.Index, i).Value)
            End If
        Next i
        If MinDiameterBlade_Combo.Items.Count = 0 Then
            MinDiameterBlade_Combo.Items.Add(My.Resources.str1314)
        End If

    End Sub

    '----------------------------------------------------------
    ' 機能      : ミリング設定ページの表示設定をする
    '----------------------------------------------------------
    Private Sub SetTabPage_MillingView()

        ' Sets the milling page captions for line output, attachment start/end, drilling, joints,
        ' finish offset and hatching, along with their note labels.
        TabPage_Milling.Text = My.Resources.str0663

        ' ラインを出力する
        MillingUseOut_Check.Text = My.Resources.str0664
        ' アタッチメント始終点
        MillingAdStEnd_Check.Text = My.Resources.str0665

        ' 穴開け加工
        MillingDrill_Check.Text = My.Resources.str1417

        ' 連結部の設定をする
        MillingJointSet_Check.Text = My.Resources.str0666
        ' 連結数
        MillingJointNum_Label.Text = My.Resources.str0667
        ' 番の位置に連結する
        MillingJointNumUnit_Label.Text = My.Resources.str0668
        ' 連結長
        MillingJointLong_Label.Text = My.Resources.str0669
        ' 連結時のペン上げ量
        MillingJointHeight_Label.Text = My.Resources.str0670
        ' 連結場所で待機する
        MillingJointPause_Check.Text = My.Resources.str0671
        'ラインを出力するの注意書きラベル
        MillingUseOutNote_Label.Text = My.Resources.str0684
        MillingUseOutNoteOFF_Label.Text = My.Resources.str0685
        MillingUseOutNoteON_Label.Text = My.Resources.str0686
        MillingJointSetNote_Label.Text = My.Resources.str0687
        MillingJointSetJointArea_Label.Text = My.Resources.str0688

        ' パスオフセットで、複数カットを可能とする
        MillingFinishCut_Check.Text = My.Resources.str1374
        ' 最終オフセット量
        MillingFinishOffset_Label.Text = My.Resources.str1375
        ' 備考1
        MillingFinishNote1_Label.Text = My.Resources.str1377
        ' 備考2
        MillingFinishNote2_Label.Text = My.Resources.str1378

        ' ハッチング
        MillingHatching_Check.Text = My.Resources.str1421
        MillingHatchSpace_Label.Text = My.Resources.str1422
        MillingHatchType_Label.Text = My.Resources.str1423
        MillingHatchRemain_Check.Text = My.Resources.str1466

        ' The hatch-type combo is reset to a single empty entry. Any real hatch types must be
        ' added after this call.
        MillingHatchType_ComboBox.Items.Clear()
        MillingHatchType_ComboBox.Items.Add(String.Empty)

    End Sub

    '----------------------------------------------------------
    ' 機能      : VCut設定ページの表示設定をする
    '----------------------------------------------------------
    Private Sub SetTabPage_VCutView()

        ' Sets the V-cut page captions for cut position, fold width, triple cut, single and double
        ' cut settings, and angle, then hides the value boxes that belong to the fold-width and
        ' Z-uncut options.
        TabPage_VCut.Text = My.Resources.str0676

        VCutPos_Label.Text = My.Resources.str0691
        VCutPosL_Option.Text = My.Resources.str0692
        VCutPosR_Option.Text = My.Resources.str0693
        VCutPosNote_Label.Text = My.Resources.str0689

        VCutFoldW_Label.Text = My.Resources.str0694
        ' The unit captions "mm" and "°" are fixed literals and do not change with the language,
        ' unlike the resource-based captions.
        VCutFoldWUnit_Label.Text = "mm"
        VCutTripleCheck.Text = My.Resources.str0695
        VCutTripleNote_Label.Text = My.Resources.str0690

        ' 追加処理>>
        VCutZUncutSingle_Label.Text = My.Resources.str1357
        VCutZUncutSingleUnit_Label.Text = "mm"
        VCutZUncutDouble_Label.Text = My.Resources.str1358
        VCutZUncutDoubleUnit_Label.Text = "mm"
        VCutFoldWSingle_Label.Text = My.Resources.str1359
        VCutFoldWSingleUnit_Label.Text = "mm"
        VCutSingleCutSetting_Frame.Text = My.Resources.str1361
        VCutDoubleCutSetting_Frame.Text = My.Resources.str1362
        VCutThetaSetting_Frame.Text = My.Resources.str0699
        VCutThetaUnit_Label.Text = "°"
        VCutTheta_Label.Text = My.Resources.str0699

        ' The single-cut and double-cut frames use the same two resource strings for their auto
        ' and manual choices.
        VCutFoldSingle_Auto_Radio.Text = My.Resources.str1322
        VCutFoldSingle_Manual_Radio.Text = My.Resources.str1397
        VCutFoldDouble_Auto_Radio.Text = My.Resources.str1322
        VCutFoldDouble_Manual_Radio.Text = My.Resources.str1397
        '<<

        ' 追加処理>>
        VCutZUncutSingle_Text.Visible = False
        VCutZUncutSingleUnit_Label.Visible = False
        VCutFoldWSingle_Text.Visible = False
        VCutFoldWSingleUnit_Label.Visible = False
        VCutZUncutDouble_Text.Visible = False
        VCutZUncutDoubleUnit_Label.Visible = False
        VCutFoldW_Text.Visible = False
        VCutFoldWUnit_Label.Visible = False
        ' <<
    End Sub

End Class
