' Shows a dialog of machine information: each unit's caption, the tool it holds, its model and the
' work thickness. Load sets the captions and enables or hides each section according to the
' configuration flags ToolInfoGet, WorkThicknessGet and UnitKindGet, then calls LoadMachineInfo;
' the Reload button also calls LoadMachineInfo. LoadMachineInfo takes tool data either from a
' comma-separated LAN reply (ToolInfoGet = 2) or from the status record staData filled by
' GetLANSTAT (any flag = 1), and writes every label through SetUnitText. SetCommunicationErr shows
' the error picture and label when a read fails, and hides them only when a pass runs to its end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class MachineInfoDialog
  Inherits System.Windows.Forms.Form
  
  ''' <summary>
  ''' Builds the static layout once per opening; the live values are filled afterwards by
  ''' LoadMachineInfo.
  ''' </summary>
  Private Sub MachineInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    Dim i As Short  'index 

    Me.Text = My.Resources.str0908    '機械情報ダイアログのタイトル

    '表示項目の初期化
    Tool_GroupBox.Text = My.Resources.str0331                'デフォルトのタイトル（ユニット名）
    ReLoad_Button.Text = My.Resources.str0911                'リロードボタン
    Err_Label.Text = My.Resources.str0909                    '最新情報 取得できません

    OK_Button.Text = My.Resources.str0817                    'OKキャプション

    '機械情報のユニット名、ツールの表示
    If M_main.CFGFileData.Config.ToolInfoGet <> 0 Then
      'ToolInfo表示ONの場合
      For i = 0 To M_main.CFGFileData.Config.MachineInfoUnitNum - 1
        ' Unit captions come from the resource IDs in MachineInfoUnitName. SetUnitText ignores
        ' indexes above 4, so only the first five units get a caption.
        SetUnitText(i, False, False, M_main.GetStrResID(M_main.CFGFileData.Config.MachineInfoUnitName(i)))
      Next i

      Tool_GroupBox.Enabled = True
      Tool_Picture.Enabled = True

      Unit1_Label.Enabled = True
      Unit2_Label.Enabled = True
      Unit3_Label.Enabled = True
      Unit4_Label.Enabled = True
      Unit5_Label.Enabled = True

      Unit1Tool_Label.Enabled = True
      Unit2Tool_Label.Enabled = True
      Unit3Tool_Label.Enabled = True
      Unit4Tool_Label.Enabled = True
      Unit5Tool_Label.Enabled = True

    Else
      'ToolInfo表示OFFの場合
      Tool_GroupBox.Enabled = False
      Tool_Picture.Enabled = False

      Unit1_Label.Enabled = False
      Unit2_Label.Enabled = False
      Unit3_Label.Enabled = False
      Unit4_Label.Enabled = False
      Unit5_Label.Enabled = False

      Unit1Tool_Label.Enabled = False
      Unit2Tool_Label.Enabled = False
      Unit3Tool_Label.Enabled = False
      Unit4Tool_Label.Enabled = False
      Unit5Tool_Label.Enabled = False
    End If

    'ワーク厚の初期化
    Work_GroupBox.Text = My.Resources.str0910
    WorkThickness_Label.Text = My.Resources.str0673
    ' Placeholder that is overwritten only when WorkThicknessGet is exactly 1; any other nonzero
    ' value enables the section but leaves "0" shown.
    WorkThicknessNum_Label.Text = "0"
    WorkThicknessUnit_Label.Text = "mm"

    If M_main.CFGFileData.Config.WorkThicknessGet <> 0 Then
      'ワーク厚の表示
      Work_GroupBox.Enabled = True
      WorkThickness_Label.Enabled = True
      WorkThicknessNum_Label.Enabled = True
      WorkThicknessUnit_Label.Enabled = True

      WorkThickness_Label.ForeColor = SystemColors.ControlText
      WorkThicknessNum_Label.ForeColor = SystemColors.ControlText
      WorkThicknessUnit_Label.ForeColor = SystemColors.ControlText
    Else
      'ワーク厚の非表示
      Work_GroupBox.Enabled = False
      WorkThickness_Label.Enabled = False
      WorkThicknessNum_Label.Enabled = False
      WorkThicknessUnit_Label.Enabled = False

      WorkThickness_Label.ForeColor = Color.Gray
      WorkThicknessNum_Label.ForeColor = Color.Gray
      WorkThicknessUnit_Label.ForeColor = Color.Gray
    End If

    '機種名の表示
    Unit1UnitKind_Label.Text = ""
    Unit2UnitKind_Label.Text = ""
    Unit3UnitKind_Label.Text = ""
    Unit4UnitKind_Label.Text = ""
    Unit5UnitKind_Label.Text = ""

    ' Any nonzero UnitKindGet shows the model labels, but LoadMachineInfo fills them only when the
    ' flag equals 1; for other values they stay blank.
    If M_main.CFGFileData.Config.UnitKindGet <> 0 Then
      '機種名の表示
      Unit1UnitKind_Label.Visible = True
      Unit2UnitKind_Label.Visible = True
      Unit3UnitKind_Label.Visible = True
      Unit4UnitKind_Label.Visible = True
      Unit5UnitKind_Label.Visible = True
    Else
      '機種名の非表示
      Unit1UnitKind_Label.Visible = False
      Unit2UnitKind_Label.Visible = False
      Unit3UnitKind_Label.Visible = False
      Unit4UnitKind_Label.Visible = False
      Unit5UnitKind_Label.Visible = False
    End If

    ' Runs after the layout is set, so an early exit on a communication error leaves the defaults
    ' above on screen.
    LoadMachineInfo()

    Me.TopMost = True
  End Sub

  ''' <summary>
  ''' Fills the tool, thickness and model labels from the machine. The thickness shown is
  ''' staData.thicknessMain divided by 10, so 25 shows 2.5. An early exit on any failed read skips
  ''' the final call that hides the error display.
  ''' </summary>
  Private Sub LoadMachineInfo()
    Dim strToolID As String
    Dim RetCode As Short
    ' Holds up to 21 tokens, indexes 0 to 20, of the LAN reply.
    Dim strToken(20) As String
    '---------------------------------------------------------------------------
    '   ネットの情報取得用
    '---------------------------------------------------------------------------
    Dim i, j, k, l As Short        'index
    Dim ToolID As Short         'ツールID
    Dim ToolNameIndex As Short
    Dim strToolName As String

    '---------------------------------------------------------------------------
    '   状態確認用
    '---------------------------------------------------------------------------
    Dim strLANSTAT As New System.Text.StringBuilder(64)
    Dim lenLANSTAT As Integer

    '---------------------------------------------------------------------------
    '   ユニット機種情報用
    '---------------------------------------------------------------------------
    Dim testUnitUnitKindID() As Short 'ユニットの機種情報
    Dim strUnitKindName As String

    'ツールIDを取得して、ツール名をConfig（#cfg)テーブルから取得する
    '（結果によってはダイアログで表示される）
    '---------------------------------------------------------------------------
    '   ネットからツール名を取得
    '   ネットが確立していればLANで取ってくる
    '---------------------------------------------------------------------------

    If M_main.CFGFileData.Config.ToolInfoGet = 2 Then

      '機械設定とモニター
      If PlotCtrl(M_main.CFGFileData.Command.TOOLGET) = False Then
        '通信エラー
        PortClose()
        ' The error display is shown and the method ends before the status read, so the thickness
        ' and model labels keep their previous text.
        SetCommunicationErr(False)
        Exit Sub
      Else
        ' Reads the reply into strLANSTAT; an empty reply is treated the same as a failed command.
        LANRead(strLANSTAT, lenLANSTAT)
        If strLANSTAT.Length = 0 Then
          '通信エラー
          PortClose()
          SetCommunicationErr(False)
          Exit Sub
        End If
      End If

      ''ユニット1のツール番号-
      ''ユニット2のツール番号-
      ''ユニット3のツール番号-
      ''ユニット4のツール番号-
      ''ユニット5のツール番号,ステータス166バイトMAXまでバッファ,ワーク厚

      strToolID = strLANSTAT.ToString

      ' デフォルトは"," データを","でトークンにする
      Call GetToken(strToolID, ",", strToken, RetCode)
      ' 配列strTokenにトークンがセットされている
      ' RetCodeにトークンの個数が返る。
      ' RSから取得したいツールIDをトークンから選択しテーブルのツール名を取得する

      '測定ツール
      j = 1
      ' Token 0 is skipped because j starts at 1, and each non-912 unit consumes the next token as
      ' an SP tool ID. For example, with five units whose fourth is 912, units 1 to 3 and 5 read
      ' tokens 1 to 4.
      For i = 0 To M_main.CFGFileData.Config.MachineInfoUnitNum - 1
        If M_main.CFGFileData.Config.MachineInfoUnitName(i) <> 912 Then
          '処理名
          '取得したツールIDからツール名を取得
          ToolNameIndex = My.Forms.CondSet.getToolDataIndexFromSPID(Short.Parse(strToken(j)))
          ' A tool ID not found in the tool table gives -1; it is shown as "-" rather than left
          ' blank.
          If ToolNameIndex = -1 Then
            strToolName = ""
          Else
            ToolID = M_main.CFGFileData.Tool.ToolData(ToolNameIndex).Name
            strToolName = M_main.GetStrResID(ToolID)
          End If
          If strToolName = "" Then strToolName = "-"
          SetUnitText(i, True, False, strToolName)
          j = j + 1
        Else
          ' A 912 unit reads the token at index MachineInfoUnitNum, which is 5 in the example
          ' above. A value of zero shows "-", and any other value shows str0461.
          If CDbl(strToken(M_main.CFGFileData.Config.MachineInfoUnitNum)) = 0 Then
            SetUnitText(i, True, False, "-")
          Else
            SetUnitText(i, True, False, My.Resources.str0461)
          End If
        End If
      Next i

    End If

    '---------------------------------------------------------------------------
    '   共通情報取得処理（どちらも取得しない設定の場合はデータを取得しない）
    '   LANSTATを取得
    '---------------------------------------------------------------------------
    If M_main.CFGFileData.Config.WorkThicknessGet = 1 Or M_main.CFGFileData.Config.UnitKindGet = 1 Or M_main.CFGFileData.Config.ToolInfoGet = 1 Then
      ' All three flags are set before the status read; this method does not read them back.
      StatusPortOpenErrFlag = True
      StatusGetErrFlag = True
      StatusGetEtcErrFlag = True
      ' On failure the method exits before the tool, thickness and model sections, so those labels
      ' keep whatever the previous pass wrote.
      If GetLANSTAT() = False Then
        '通信エラー
        SetCommunicationErr(False)
        Exit Sub
      End If
    End If

    '---------------------------------------------------------------------------
    '   ステータスからの通信
    '   画面上にTool名を表示
    '（Configからデータを取得する
    '---------------------------------------------------------------------------
    If M_main.CFGFileData.Config.ToolInfoGet = 1 Then

      '測定ツール
      j = 0
      ' In this status path j starts at 0, so the n-th non-912 unit uses staData.StTool(n-1), and
      ' a 912 unit shows str0461 when staData.CameraCond is set.
      For i = 0 To M_main.CFGFileData.Config.MachineInfoUnitNum - 1
        If M_main.CFGFileData.Config.MachineInfoUnitName(i) <> 912 Then
          '取得したツールIDからツール名を取得
          ToolNameIndex = My.Forms.CondSet.getToolDataIndexFromStatusToolID(staData.StTool(j))
          If ToolNameIndex = -1 Then
            strToolName = ""
          Else
            ToolID = M_main.CFGFileData.Tool.ToolData(ToolNameIndex).Name
            strToolName = M_main.GetStrResID(ToolID)
          End If
          If strToolName = "" Then strToolName = "-"
          SetUnitText(i, True, False, strToolName)
          j = j + 1
        Else
          If staData.CameraCond Then
            SetUnitText(i, True, False, My.Resources.str0461)
          Else
            SetUnitText(i, True, False, "-")
          End If
        End If
      Next i
    End If

    '---------------------------------------------------------------------------
    '   画面上にワーク情報を表示
    '---------------------------------------------------------------------------
    If M_main.CFGFileData.Config.WorkThicknessGet = 1 Then
      'ステータスからの通信の場合
      WorkThicknessNum_Label.Text = (staData.thicknessMain / 10).ToString
    End If

    '---------------------------------------------------------------------------
    '   画面上にユニット情報を表示
    '   選択されたユニットは機種名を表示し、他には“－”を表示する。
    '---------------------------------------------------------------------------


    '// 選択されているユニットの機種名を取得する
    ReDim testUnitUnitKindID(M_main.CFGFileData.Config.MachineInfoUnitNum)
    ' testUnitUnitKindID has MachineInfoUnitNum + 1 slots, all zero after ReDim. k counts the
    ' status units used so far, and l holds a lookup index.
    k = 0
    l = 0

    If M_main.CFGFileData.Config.UnitKindGet = 1 Then

      '測定ユニット部
      k = 0
      For i = 0 To M_main.CFGFileData.Config.MachineInfoUnitNum - 1
        ' Stops once NumberOfUnit status entries have been used; the slots of later units stay 0.
        If k >= M_main.CFGFileData.Tool.NumberOfUnit Then
          Exit For
        Else
          Select Case M_main.CFGFileData.Config.MachineInfoUnitName(i)
            ' Names 900 to 903 each take the next StUnit entry in order, 912 is marked -1, and any
            ' other name leaves 0 without using an entry. For example, names 900, 912, 901 take
            ' StUnit(0), -1 and StUnit(1).
            Case 900 : testUnitUnitKindID(i) = staData.StUnit(k) : k = k + 1
            Case 901 : testUnitUnitKindID(i) = staData.StUnit(k) : k = k + 1
            Case 902 : testUnitUnitKindID(i) = staData.StUnit(k) : k = k + 1
            Case 903 : testUnitUnitKindID(i) = staData.StUnit(k) : k = k + 1
            Case 912 : testUnitUnitKindID(i) = -1 'キュービック
          End Select
        End If
      Next i

      For i = 0 To M_main.CFGFileData.Config.MachineInfoUnitNum - 1
        'キュービックビュー対応
        If M_main.CFGFileData.Config.MachineInfoUnitName(i) <> 912 Then
          l = My.Forms.CondSet.getUnitKindIndexFromID(testUnitUnitKindID(i))
          If l = -1 Then
            ' A zero ID shows str8000, and this includes slots never filled above; any other
            ' unknown ID shows "-".
            If testUnitUnitKindID(i) = 0 Then
              strUnitKindName = My.Resources.str8000
            Else
              strUnitKindName = "-"
            End If
          Else
            strUnitKindName = M_main.GetStrResID(M_main.CFGFileData.Tool.UnitKind(l).Name)
          End If
        Else
          ' 912 units get an empty model text.
          strUnitKindName = ""
        End If

        SetUnitText(i, False, True, strUnitKindName)
      Next i
    End If

    'ユニット・ツール　未取得エラー設定
    Call SetCommunicationErr(True)

  End Sub

  ''' <summary>
  ''' ToolSet takes precedence over UnitKindSet, and with both False the unit caption is written. A
  ''' UnitNum outside 0 to 4 matches no case and changes nothing.
  ''' </summary>
  Private Sub SetUnitText(ByVal UnitNum As Short, ByVal ToolSet As Boolean, ByVal UnitKindSet As Boolean, ByVal SetText As String)

    'ToolSet情報か？
    If ToolSet = True Then
      Select Case UnitNum
        Case 0 : Unit1Tool_Label.Text = SetText
        Case 1 : Unit2Tool_Label.Text = SetText
        Case 2 : Unit3Tool_Label.Text = SetText
        Case 3 : Unit4Tool_Label.Text = SetText
        Case 4 : Unit5Tool_Label.Text = SetText
      End Select
    Else
      'UnitKindか？
      If UnitKindSet = True Then
        Select Case UnitNum
          Case 0 : Unit1UnitKind_Label.Text = SetText
          Case 1 : Unit2UnitKind_Label.Text = SetText
          Case 2 : Unit3UnitKind_Label.Text = SetText
          Case 3 : Unit4UnitKind_Label.Text = SetText
          Case 4 : Unit5UnitKind_Label.Text = SetText
        End Select
      Else
        'ユニット名か？
        Select Case UnitNum
          Case 0 : Unit1_Label.Text = SetText
          Case 1 : Unit2_Label.Text = SetText
          Case 2 : Unit3_Label.Text = SetText
          Case 3 : Unit4_Label.Text = SetText
          Case 4 : Unit5_Label.Text = SetText
        End Select
      End If
    End If
  End Sub

  ''' <summary>
  ''' NoErr False shows the error picture and label; True hides them.
  ''' </summary>
  Private Sub SetCommunicationErr(ByVal NoErr As Boolean)

    If NoErr = False Then
      'エラー時（通信不可）のみ表示
      Err_Picture.Visible = True
      Err_Label.Visible = True
    Else
      'エラー時（通信不可）の非表示
      Err_Picture.Visible = False
      Err_Label.Visible = False
    End If
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Me.Close()
  End Sub

  Private Sub ReLoad_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReLoad_Button.Click
    ' Repeats only the communication pass. The captions, enable states and visibility set at load
    ' are kept, and any label not rewritten keeps its earlier text.
    LoadMachineInfo()
  End Sub


End Class
