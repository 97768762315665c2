' Partial Windows Forms class holding the values for one process-condition entry: Short IDs for
' station, tool, blade and cut direction, Single cutting parameters, and a Boolean flag for
' automatically calculating the per-pass cut depth. All of these are public fields, so other code
' can read or write them directly. The constructor builds the controls, and Dispose releases the
' component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MakeCondition
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MakeCondC_V_Label As System.Windows.Forms.Label

    '工程条件作成データ設定用
    Public SetFlag As Boolean

    '工程条件作成データ2（設定用）
    Public MakeCondStationID As Short         '使用ステーションID
    Public MakeCondToolID As Short            '使用工具ID
    Public MakeCondBladeID As Short           '使用刃先ID
    Public MakeCondCutDirID As Short          '切削方向

    Public MakeCondWorkParam As Single        '切断物(走行数)
    Public MakeCondSpeedParam As Single       '移動速度(軸速度)
    Public MakeCondPressParam As Single       '切削圧力
    Public MakeCondZSpeedParam As Single      '切り込み速度(軸速度)
    Public MakeCondRpmParam As Single         '回転数
    Public MakeCondRepeatCutParam As Single   '繰り返し回数
    Public MakeCondZposParam As Single        '制御Z位置
    Public MakeCondMarkoffParam As Single     'マーキングオフセット
    Public MakeCond1timeZposParam As Single   '1回の切り込み量(Z座標/1回)
    Public MakeCondtimeCalcFlagParam As Boolean '1回の切り込み量自動計算チェック
    Public MakeCondVUncutParam As Single      '切り込り量を計算する(規定値より速度が大きい場合)
    Public MakeCondVOffsetParam As Single     '切り込り量の補正(規定値と速度が同じになるように)

    ''' <summary>
    ''' Dim at class level makes these four selection flags Private, and each starts True rather
    ''' than the default False.
    ''' </summary>
    Dim MakeCondStation_ChangeFlag As Boolean = True
    Dim MakeCondTool_ChangeFlag As Boolean = True
    Dim MakeCondBlade_ChangeFlag As Boolean = True
    Dim MakeCondCutDir_ChangeFlag As Boolean = True

    ''' <summary>
    ''' One flag per parameter text box; each starts False, since no initializer is given.
    ''' </summary>
    Private bClickAllSelectFlag_MakeCondRepeatCutText As Boolean
    Private bClickAllSelectFlag_MakeCondWorkText As Boolean
    Private bClickAllSelectFlag_MakeCondSpeedText As Boolean
    Private bClickAllSelectFlag_MakeCondPressText As Boolean
    Private bClickAllSelectFlag_MakeCondZSpeedText As Boolean
    Private bClickAllSelectFlag_MakeCondRpmText As Boolean
    Private bClickAllSelectFlag_MakeCondMarkoffText As Boolean
    Private bClickAllSelectFlag_MakeCondZposText As Boolean
    Private bClickAllSelectFlag_MakeCond1timeZText As Boolean
    Private bClickAllSelectFlag_MakeCondVUncutText As Boolean
    Private bClickAllSelectFlag_MakeCondVOffsetText As Boolean

    ''' <summary>
    ''' InitializeComponent must run first, or the WithEvents label and other designer controls stay
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call, and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
