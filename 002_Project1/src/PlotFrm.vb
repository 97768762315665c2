<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PlotFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FluteDirectionV_button As System.Windows.Forms.RadioButton

#Region "変数定義"
    Dim MaxWidth As Single              ' 最大切削幅
    Dim MaxHeight As Single             ' 最大切削高さ
    Dim UserWidth As Single             ' 原点に対する切削幅
    Dim UserHeight As Single            ' 原点に対する切削高さ
    Dim WorkWidth As Single             ' ワーク枠幅
    Dim WorkHeight As Single            ' ワーク枠高さ
    Dim ZukeiWidth As Single            ' ワーク図形幅
    Dim ZukeiHeight As Single           ' ワーク図形高さ

    Dim rBairitu As Single              ' 倍率 
    Dim SameFlag As Boolean             ' 同一設定フラグ

    Dim fNoCutter As Boolean            ' 工具未登録フラグ

    ' ADD 2010/03/20 ALL PEN OUTPUT Flag
    Dim AllPenOutputSpeedOld As Single      ' AllPenOutputSpeed 変更前の値
    ''' <summary>
    ''' A Single field starts at 0, so before the first assignment these read 0 rather than any
    ''' value shown in a control.
    ''' </summary>
    Dim AllPenOutputPressOld As Single      ' AllPenOutputPress 変更前の値
    Dim TraceOutputSpeedOld As Single       ' Trace Output Speed 変更前の値

    Dim bClickAllSelectFlag_Text1 As Boolean     'TextBox1全選択用フラグ
    Dim bClickAllSelectFlag_Text2 As Boolean     'TextBox2全選択用フラグ

    ''' <summary>
    ''' Setting control values during form setup raises their change events. This field starts
    ''' False, so once it is set it can tell those early events apart from later ones.
    ''' </summary>
    Dim fPlotFrm_LoadDone As Boolean    'Formロード完了フラグ   ADD  '10.11.29
#End Region
    Dim ShapeAreaWidth As Single   ' 図形作成エリアの幅    ADD  '10.11.29
    Dim ShapeAreaHeight As Single  ' 図形作成エリアの高さ    ADD  '10.11.29

    ''' <summary>
    ''' System.Threading.Timer runs its callback on a thread-pool thread, so any control touched
    ''' from it must be reached through Invoke or BeginInvoke. Keeping it in a field keeps the timer
    ''' referenced, because an unreferenced timer can be collected and stop firing. Disposing it
    ''' stops further callbacks.
    ''' </summary>
    Dim mtimer As System.Threading.Timer    'コントロール制御変数    ADD  '10.11.29
    Dim SaveOutputSetting As M_main.StrIniOutputSettingData     'OutputSetting用    ADD  '10.11.29

End Class
