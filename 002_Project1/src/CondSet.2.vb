' Part of the CondSet form that prepares the cut-condition dialog and offers a text dump of its
' grids. The Load handler sets captions, flags and test-shape values, opens the data through
' dbOpen, and fills the combo boxes and tab pages. It then fills the parameter limits through
' SetCondSetParam, picks the condition to show from the current layer, and sets CondSetDialogLoad
' last. DebugGrdJokenOutput writes grdCondSet, grdJoken, grdPEN and the column widths of
' Conditions_DataGrid to a user-chosen file. AddTable inserts one row into grdCondSet from the
' selected IDs. State such as EiCondNo, lCondNo, DispProcess and FileNum is held outside these
' methods and shared with the rest of the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "
#End Region

    ''' <summary>
    ''' Writes the three grids, one section each, followed by the column widths of
    ''' Conditions_DataGrid. If the save dialog is cancelled, it returns before any file is opened.
    ''' WriteLine puts quotation marks around each string it writes, so every section title and row
    ''' appears quoted in the output.
    ''' </summary>
    Public Sub DebugGrdJokenOutput()

        ' On any error, control jumps to ErrorHandler, which only restores the working directory
        ' and returns without a message.
        On Error GoTo ErrorHandler

        Dim i As Short, j As Short
        Dim str As String
        Dim LineStr As String
        Dim FileName As String

        ' FileNum is not declared locally; FreeFile stores the next unused file number in this
        ' shared field.
        FileNum = FreeFile()

        With MDIForm1.ComD1Save
            .Filter = "*.txt|*.txt"     '表示されるファイルの種類を選択
            .FileName = ""    '前回出力データがある場合は表示せず
            .DefaultExt = "txt"             'デフォルトの拡張子を指定
            .OverwritePrompt = True         '上書き警告を設定
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' An existing file is deleted before it is opened in Append mode, so the output
                ' always starts from an empty file. OverwritePrompt has already asked the user to
                ' confirm.
                If Dir$(.FileName) <> vbNullString Then
                    Kill((.FileName))
                End If
            Else
                Exit Sub
            End If

            FileName = .FileName

            FileOpen(FileNum, FileName, OpenMode.Append)

            ' grdCondSet
            WriteLine(FileNum, "grdCondSet")

            ' The grid indexer takes (column, row), so j picks the cell within row i. A row
            ' holding "1", Nothing, "3" becomes 1,   Nothing,   3,   with a trailing separator.
            For i = 0 To grdCondSet.Rows.Count - 1
                LineStr = ""

                For j = 0 To grdCondSet.Columns.Count - 1
                    ' Empty cells are written as the word Nothing because calling ToString on a
                    ' Nothing value would raise an error and jump to ErrorHandler.
                    If grdCondSet(j, i).Value Is Nothing Then
                        str = "Nothing"
                    Else
                        str = grdCondSet(j, i).Value.ToString
                    End If
                    LineStr = LineStr & str & ",   "
                Next

                WriteLine(FileNum, LineStr)

            Next

            WriteLine(FileNum, "")

            ' grdJoken
            WriteLine(FileNum, "grdJoken")

            ' Same row-by-row format as grdCondSet, applied to grdJoken.
            For i = 0 To grdJoken.Rows.Count - 1
                LineStr = ""

                For j = 0 To grdJoken.Columns.Count - 1
                    If grdJoken(j, i).Value Is Nothing Then
                        str = "Nothing"
                    Else
                        str = grdJoken(j, i).Value.ToString
                    End If
                    LineStr = LineStr & str & ",   "
                Next

                WriteLine(FileNum, LineStr)

            Next

            WriteLine(FileNum, "")

            ' grdPEN
            WriteLine(FileNum, "grdPEN")

            ' Same row-by-row format again, applied to grdPEN.
            For i = 0 To grdPEN.Rows.Count - 1
                LineStr = ""

                For j = 0 To grdPEN.Columns.Count - 1
                    If grdPEN(j, i).Value Is Nothing Then
                        str = "Nothing"
                    Else
                        str = grdPEN(j, i).Value.ToString
                    End If
                    LineStr = LineStr & str & ",   "
                Next

                WriteLine(FileNum, LineStr)
            Next

            WriteLine(FileNum, "")

            ' Conditions_DataGrid の各列の Width を出力　
            WriteLine(FileNum, "Conditions_DataGridのサイズ取得")

            LineStr = ""

            ' Each column gives its own line of header and width. For example, a column headed
            ' Name with width 120 gives Name  :120.
            For j = 0 To Conditions_DataGrid.Columns.Count - 1
                LineStr = Conditions_DataGrid.Columns(j).HeaderText & "  :"
                LineStr = LineStr & Conditions_DataGrid.Columns(j).Width.ToString()
                WriteLine(FileNum, LineStr)
            Next

            FileClose(FileNum)

            ' Resets the working directory to the application folder, because the save dialog can
            ' leave it at the folder the user chose.
            ChDir(My.Application.Info.DirectoryPath)

        End With

        Return

ErrorHandler:

        ChDir(My.Application.Info.DirectoryPath)

        Return
    End Sub

    ''' <summary>
    ''' Load order matters here. Captions and flags are set first, then dbOpen runs. The combos and
    ''' tab pages are filled next, then the parameter limits, then the condition is resolved and
    ''' loaded. CondSetDialogLoad is set True only at the very end.
    ''' </summary>
    Private Sub CondSet_LoadLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim j As Short
        Dim strLayerData(20) As String '選択中のレイヤ情報を文字列で格納 2016/02/01
        Dim strCutData(20) As String '実際のカット条件を文字列で格納 2016/02/01
        Dim MaxRowCnt As Short
        Dim MaxColumnCnt As Short
        Dim MaxColumnCnt2 As Short
        Dim CellValueString As String
        Dim CellValueString2 As String

        DispProcess = True
        tempString = My.Application.Info.DirectoryPath & "\" & MACHINE_CFG_FOLDER_NAME

        'ComboBoxの表示設定
        ZAICombo.SelectedIndex = -1
        ATUCombo.SelectedIndex = -1
        CutConditionComboBox.SelectedIndex = -1

        Me.Text = My.Resources.str0310
        Output_Frame.Text = My.Resources.str0311
        '高速ボタンへ変更
        AddCutCondition_Button.Text = My.Resources.str0678
        CopyCutCondition_Button.Text = My.Resources.str0314
        ToolSetButton.Text = My.Resources.str0327
        TestButton.Text = My.Resources.str0328
        CancelButton.Text = My.Resources.str0307

        DispProcess = False
        fCopyCondProcess = False

        'ラベル表示テキスト設定 2015/06/02
        CutConditionNameCombo_Label.Text = My.Resources.str0809
        CutConditionLayerSet_Label.Text = My.Resources.str0801

        'テストボタン 2013/02/05 add
        AddCutCondition_Button.Enabled = True
        CopyCutCondition_Button.Enabled = True
        TestButton.Enabled = False
        'ToolName選択しない時
        If CFGFileData.Tool.ToolNameSelect = True Then
            ToolSetButton.Visible = False
        Else
            ToolSetButton.Visible = True
        End If

        ' The test-shape values are zeroed, so each opening of the dialog starts with no test
        ' figure defined.
        EobjSetProp.TestR = 0.0#
        EobjSetProp.TestHaba = 0.0#
        EobjSetProp.TestTakasa = 0.0#
        EobjSetProp.TestOffX = 0.0#
        EobjSetProp.TestOffY = 0.0#
        EobjSetProp.TestZukei = 0
        '2013/02/19 add

        'ToolNo選択時の内容選択フラグ初期化    2013/01/23
        bClickAllSelectFlag_AllPenPressText = False
        bClickAllSelectFlag_AllPenSpeedText = False
        bClickAllSelectFlag_MinArcText = False
        bClickAllSelectFlag_MinRPressText = False
        bClickAllSelectFlag_MinRSpeedText = False
        bClickAllSelectFlag_MinRText = False
        bClickAllSelectFlag_ToolNoText = False

        ' ReDim without Preserve throws away any earlier contents and leaves one element in each
        ' array.
        ReDim iZaiID(0)
        ReDim iCutterID(0)

        ' 速度単位 2015/07/27
        MinDiameterSpeedUnit_Label.Text = CFGFileData.Config.SpeedUnit
        FluteSpeedUnit_Label.Text = CFGFileData.Config.SpeedUnit

        '著作依頼No.51 2017/01/09
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Height) / 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

        Call dbOpen()

        '条件設定状態でグリッドの行数が0の時,EiCondNoを-1にする初期設定
        j = CShort(grdCondSet.Rows.Count - 1)
        If j = 0 Then
            EiCondNo = -1
        End If

        'コンボボックス表示 2015/07/29
        CutConditionComboBox_ChangeFlag = False
        CutConditionComboBox.SelectedIndex = -1
        SetCombo_CutConditionName() '条件名表示
        SetTabPage_BaseSettingView() '基本設定表示内容初期化 2016/01/20
        SetTabPage_DetailSettingView() '詳細画面表示内容初期化
        SetTabPage_MillingView() 'ミリング表示内容初期化
        SetTabPage_VCutView() 'VCut表示内容初期化
        CutConditionDefaultSet(False) 'カット条件デフォルト値表示初期化

        SetCondSetParam()  '著作依頼No.1 2018/02/08
        '/*No1 2016/02/01 選択中のレイヤにカット条件番号が登録されている時、そのカット条件を読み込む
        If grdCutConditionName.Rows.Count <> 0 Then
            If CheckLayerDataExists(Eizumenid) = 0 Then '選択中のレイヤにカット条件番号が登録されていない時
                If ChangedConditionName = "" Then '前に選択されていたレイヤにカット条件番号が登録されていない時
                    '前に選択されていたレイヤのカット条件番号を読み込む
                    For i = 0 To layerTableData(Eizumenid).Count - 1
                        If layerTableData(Eizumenid)(i).conditionID <> 0 Then
                            EiCondNo = layerTableData(Eizumenid)(i).conditionID
                            Exit For
                        End If
                    Next
                    'カット条件コンボボックスに登録されている一番上の条件を読み込む
                    If EiCondNo = 0 Then
                        EiCondNo = Val(grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, 0).Value)
                    End If
                Else '前に選択されていたレイヤにカット条件番号が登録されていた時
                    '前のレイヤの情報を読み込み
                    EiCondNo = getCutConditionIDFromName(ChangedConditionName)

                End If
            Else '選択中のレイヤにカット条件番号が登録されている時
                ' 選択中のレイヤの情報を読込み
                EiCondNo = Val(grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, 0).Value)
            End If
        End If
        'カット条件ID→条件コンボボックスID変換  2015/07/16
        CutConditionComboBox_ChangeFlag = False
        ' Converts the condition ID into an index in CutConditionComboBox; -1 means the ID was not
        ' found.
        Dim tmpID As Short = getCutConditionComboBoxIDFromCutConditionID(EiCondNo)

        '=-1=条件設定の画面構成テーブルの変数に「条件番号が見つかりませんでした」それが原因で固まる（2013.8.28levelUP）
        If tmpID = -1 Then
            If grdCutConditionName.Rows.Count <> 0 Then
                EiCondNo = Val(grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, 0).Value)
                tmpID = getCutConditionComboBoxIDFromCutConditionID(EiCondNo)
            Else '*基本設定欄の「条件名」に何も登録されていない時、値を初期化 2016/03/08
                EiCondNo = -1
                tmpID = -1
            End If
        End If

        CutConditionComboBox.SelectedIndex = tmpID
        ' lCondNo is given the same resolved ID as EiCondNo before the condition is loaded and
        ' shown.
        lCondNo = EiCondNo

        CutConditionSet() '2015/07/17
        '/*No1 2016/02/01
        SetCondLayerDataGridView()

        ' With OwnerDrawFixed, the tab headers are painted by a DrawItem handler instead of by the
        ' control itself.
        Tab_CutSetting.DrawMode = TabDrawMode.OwnerDrawFixed

        'レイヤー設定行の追加
        AddConditionDummyLine() '2015/05/22

        ' Set last so that it becomes True only after every step above has finished.
        CondSetDialogLoad = True
    End Sub
    ''' <summary>
    ''' Fills the Default, Max, Min and DecimalPoint entries of each NowCondSetParam item. Some come
    ''' from CFGFileData; the rest are fixed here. Tool-dependent limits are read only from the
    ''' first tool entry, ToolData(0).
    ''' </summary>
    Private Sub SetCondSetParam()

        '加工条件一覧
        NowCondSetParam.WorkThickness.DefaultParam = CFGFileData.Config.WorkThicknessParam.DefaultParam
        NowCondSetParam.WorkThickness.MaxParam = CFGFileData.Config.WorkThicknessParam.MaxParam
        NowCondSetParam.WorkThickness.MinParam = CFGFileData.Config.WorkThicknessParam.MinParam
        NowCondSetParam.WorkThickness.DecimalPoint = CFGFileData.Config.WorkThicknessParam.DecimalPoint
        NowCondSetParam.StartPenPressCorrect.DefaultParam = 0.0
        ' The starting pen-press correction runs from 0 up to the configured StartingPressureMax,
        ' with a default of 0.
        NowCondSetParam.StartPenPressCorrect.MaxParam = CFGFileData.Config.StartingPressureMax
        NowCondSetParam.StartPenPressCorrect.MinParam = 0
        NowCondSetParam.StartPenPressCorrect.DecimalPoint = 1
        ' ArcCutSpeed copies the configured speed limits unchanged, while MinDiameterSpeed below
        ' passes the same values through a unit conversion.
        NowCondSetParam.ArcCutSpeed.DefaultParam = CFGFileData.Tool.ToolData(0).SpeedParam.DefaultParam
        NowCondSetParam.ArcCutSpeed.MaxParam = CFGFileData.Tool.ToolData(0).SpeedParam.MaxParam
        NowCondSetParam.ArcCutSpeed.MinParam = CFGFileData.Tool.ToolData(0).SpeedParam.MinParam
        NowCondSetParam.ArcCutSpeed.DecimalPoint = CFGFileData.Tool.ToolData(0).SpeedParam.DecimalPoint

        'R15以下
        '最小径
        '20190131 minDia_3 = 1, minDia_3max = 1000
        NowCondSetParam.MinDiameter.DefaultParam = 1
        NowCondSetParam.MinDiameter.MaxParam = 1000
        NowCondSetParam.MinDiameter.MinParam = 0
        NowCondSetParam.MinDiameter.DecimalPoint = 10

        '最小円弧
        '20190131 minArR_3 = 1, minArR_3max = 1000
        NowCondSetParam.MinArcRadius.DefaultParam = 1
        NowCondSetParam.MinArcRadius.MaxParam = 1000
        NowCondSetParam.MinArcRadius.MinParam = 0
        NowCondSetParam.MinArcRadius.DecimalPoint = 10

        'R15以下
        '最小径加工工具	
        '   圧力
        NowCondSetParam.MinDiameterToolNum.DefaultParam = 1
        ' Tool numbers may range from 1 up to the configured MaxToolNo.
        NowCondSetParam.MinDiameterToolNum.MaxParam = CFGFileData.Tool.MaxToolNo
        NowCondSetParam.MinDiameterToolNum.MinParam = 1
        NowCondSetParam.MinDiameterToolNum.DecimalPoint = 1

        NowCondSetParam.MinDiameterPress.DefaultParam = CFGFileData.Tool.ToolData(0).PressParam.DefaultParam
        NowCondSetParam.MinDiameterPress.MaxParam = CFGFileData.Tool.ToolData(0).PressParam.MaxParam
        NowCondSetParam.MinDiameterPress.MinParam = CFGFileData.Tool.ToolData(0).PressParam.MinParam
        NowCondSetParam.MinDiameterPress.DecimalPoint = CFGFileData.Tool.ToolData(0).PressParam.DecimalPoint

        '   速度     単位[mm/min],内部[plotter],mmへの変換は両方変換
        NowCondSetParam.MinDiameterSpeed.DefaultParam = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(0).SpeedParam.DefaultParam)
        NowCondSetParam.MinDiameterSpeed.MaxParam = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(0).SpeedParam.MaxParam)
        NowCondSetParam.MinDiameterSpeed.MinParam = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(0).SpeedParam.MinParam)
        NowCondSetParam.MinDiameterSpeed.DecimalPoint = CFGFileData.Tool.ToolData(0).SpeedParam.DecimalPoint

        '   最小工具径を狭めて加工(一周ごとに外側にずらすデット幅[mm])
        '20190131 iminDiaTime = 1, iminDiaTimemax = 1000
        NowCondSetParam.CircleCutCountDiameter.DefaultParam = 1
        NowCondSetParam.CircleCutCountDiameter.MaxParam = 1000
        NowCondSetParam.CircleCutCountDiameter.MinParam = 0
        NowCondSetParam.CircleCutCountDiameter.DecimalPoint = 10

        '   円補正加工回数　プラス値とマイナス値のカット回数
        NowCondSetParam.CircleCutCountPlusCutTimes.DefaultParam = 1
        NowCondSetParam.CircleCutCountPlusCutTimes.MaxParam = 50
        NowCondSetParam.CircleCutCountPlusCutTimes.MinParam = 1
        NowCondSetParam.CircleCutCountPlusCutTimes.DecimalPoint = 1

        'ミリング
        '   ミリング時のジョイント数[個]
        NowCondSetParam.MillingJointNum.DefaultParam = 1
        NowCondSetParam.MillingJointNum.MaxParam = 10
        NowCondSetParam.MillingJointNum.MinParam = 1
        NowCondSetParam.MillingJointNum.DecimalPoint = 1

        'ミリング時のジョイント長さ[mm]
        NowCondSetParam.MillingJointLong.DefaultParam = 3
        NowCondSetParam.MillingJointLong.MaxParam = 500
        NowCondSetParam.MillingJointLong.MinParam = 0.5
        NowCondSetParam.MillingJointLong.DecimalPoint = 10

        'ミリング時のジョイント切込厚[mm]
        NowCondSetParam.MillingJointHeight.DefaultParam = 1
        NowCondSetParam.MillingJointHeight.MaxParam = 10
        NowCondSetParam.MillingJointHeight.MinParam = 0.1
        NowCondSetParam.MillingJointHeight.DecimalPoint = 10

        'ミリング仕上オフセット[mm]
        NowCondSetParam.MillingFinishOffset.DefaultParam = 0
        NowCondSetParam.MillingFinishOffset.MaxParam = 3
        NowCondSetParam.MillingFinishOffset.MinParam = 0
        NowCondSetParam.MillingFinishOffset.DecimalPoint = 10

        'ミリングハッチング間隔
        NowCondSetParam.MillingHatchSpace.DefaultParam = 1
        NowCondSetParam.MillingHatchSpace.MaxParam = 6
        NowCondSetParam.MillingHatchSpace.MinParam = 0
        NowCondSetParam.MillingHatchSpace.DecimalPoint = 10

        'V-CUT
        '   片面加工深さ[mm]
        NowCondSetParam.VCutFoldW.DefaultParam = 0
        NowCondSetParam.VCutFoldW.MaxParam = 20
        NowCondSetParam.VCutFoldW.MinParam = -2
        NowCondSetParam.VCutFoldW.DecimalPoint = 100

        'AS	Zダイヤル値と未切断量の設定 SW OFF
        NowCondSetParam.VCutZUncutSingle.DefaultParam = 0
        NowCondSetParam.VCutZUncutSingle.MaxParam = 20
        NowCondSetParam.VCutZUncutSingle.MinParam = -2
        NowCondSetParam.VCutZUncutSingle.DecimalPoint = 100

        'AS	Zダイヤル値と未切断量の設定 SW ON
        NowCondSetParam.VCutZUncutDouble.DefaultParam = 0
        NowCondSetParam.VCutZUncutDouble.MaxParam = 20
        NowCondSetParam.VCutZUncutDouble.MinParam = -2
        NowCondSetParam.VCutZUncutDouble.DecimalPoint = 100

        'AS	Zダイヤル値と切断量の設定 SW ON
        NowCondSetParam.VCutFoldWSingle.DefaultParam = 0
        NowCondSetParam.VCutFoldWSingle.MaxParam = 20
        NowCondSetParam.VCutFoldWSingle.MinParam = -2
        NowCondSetParam.VCutFoldWSingle.DecimalPoint = 100

        'AS	Ｚ軸傾き角調整
        NowCondSetParam.VCutTheta.DefaultParam = 0
        NowCondSetParam.VCutTheta.MaxParam = 20
        NowCondSetParam.VCutTheta.MinParam = -20
        NowCondSetParam.VCutTheta.DecimalPoint = 100

        'ミリング
        '   フルート内傾き
        NowCondSetParam.FluteDeg.DefaultParam = CFGFileData.Config.FluteDegParam.DefaultParam
        NowCondSetParam.FluteDeg.MaxParam = CFGFileData.Config.FluteDegParam.MaxParam
        NowCondSetParam.FluteDeg.MinParam = CFGFileData.Config.FluteDegParam.MinParam
        NowCondSetParam.FluteDeg.DecimalPoint = CFGFileData.Config.FluteDegParam.DecimalPoint

        '   角度θを起点とする1～7刃目のカット位置
        'Cセル中の値を最大、最小に
        Dim i As Integer
        ' SitaMax and SitaMin need at least 21 elements, because the seven configured limits are
        ' repeated in three blocks of seven. For example, ArcThetaMax(2) is stored at indices 2, 9
        ' and 16.
        For i = 0 To 6 '追加　2015/08/17

            SitaMax(i) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i) = CFGFileData.Config.ArcThetaMin(i)

            SitaMax(i + 7) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i + 7) = CFGFileData.Config.ArcThetaMin(i)

            SitaMax(i + 14) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i + 14) = CFGFileData.Config.ArcThetaMin(i)
        Next

    End Sub
    ''' <summary>
    ''' Inserts a row at index Rows.Count - 1, just above the current last row. For example, with 3
    ''' rows the new row takes index 2 and the old last row moves to 3. Columns 0 to 2 receive
    ''' lSelZaiID, lSelAtuID and pIno as strings, and the current cell moves to the new row's column
    ''' 2.
    ''' </summary>
    Sub AddTable(ByVal pIno As Short)

        Dim iRow As Short '(2013.1.24levelUP @4)

        ' On an error, the message is shown and Resume Next carries on at the statement after the
        ' one that failed.
        On Error GoTo ErrHandler

        '(2013.1.24levelUP @4)
        '最大行数の次の行数にデータを追加
        iRow = CShort(grdCondSet.Rows.Count - 1)  '最大行数を求める
        grdCondSet.Rows.Insert(iRow, "")
        grdCondSet.Item(0, iRow).Value = CStr(lSelZaiID)
        grdCondSet.Item(1, iRow).Value = CStr(lSelAtuID)
        grdCondSet.Item(2, iRow).Value = CStr(pIno)
        grdCondSet.CurrentCell = grdCondSet.Item(2, iRow)

        ' Switches off the error handler before leaving, so later errors are not caught by
        ' ErrHandler.
        On Error GoTo 0
        Exit Sub

ErrHandler:
        MsgBox(Err.Description)
        Resume Next

    End Sub
End Class
