Partial Class PlotFrm
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
    Public WithEvents TomboCopyOffset_Label As System.Windows.Forms.Label
    Public WithEvents TomboCopyOffsetY_UpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents TomboCopyOffsetX_UpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents TomboCopyOffsetY_Image As PictureBox
    Public WithEvents TomboCopyOffsetX_Image As PictureBox
    Public WithEvents ReverseCut_Check As System.Windows.Forms.CheckBox
    Public WithEvents EndHeadLocate_Frame As System.Windows.Forms.GroupBox
    Public WithEvents EndHeadLocate_Label As System.Windows.Forms.Label
    Friend WithEvents EndHeadLocate_ComboBox As System.Windows.Forms.ComboBox
    Public WithEvents EndHeadLocate_Check As System.Windows.Forms.CheckBox
    Public WithEvents AllPenOutput_Frame As System.Windows.Forms.GroupBox
    Public WithEvents AllPenOutputPress_Text As System.Windows.Forms.TextBox
    Public WithEvents AllPenOutputPress_Label As System.Windows.Forms.Label
    Public WithEvents AllPenOutputPressUnit_Label As System.Windows.Forms.Label
    Public WithEvents AllPenOutputSpeed_Text As System.Windows.Forms.TextBox
    Public WithEvents AllPenOutputSpeed_Label As System.Windows.Forms.Label
    Public WithEvents AllPenOutputSpeedUnit_Label As System.Windows.Forms.Label
    Public WithEvents AllPenOutput_Check As System.Windows.Forms.CheckBox
    Public WithEvents BlowerSetting_Frame As System.Windows.Forms.GroupBox
    Public WithEvents EndBlowerOFF_Check As System.Windows.Forms.CheckBox
    Public WithEvents StartBlowerON_Check As System.Windows.Forms.CheckBox
    Friend WithEvents EndHeadLocateOffset_Frame As System.Windows.Forms.GroupBox
    Public WithEvents EndHeadLocateOffsetY_Text As System.Windows.Forms.TextBox
    Public WithEvents EndHeadLocateOffsetY_Label As System.Windows.Forms.Label
    Public WithEvents EndHeadLocateOffsetYUnit_Label As System.Windows.Forms.Label
    Public WithEvents EndHeadLocateOffsetX_Text As System.Windows.Forms.TextBox
    Public WithEvents EndHeadLocateOffsetX_Label As System.Windows.Forms.Label
    Public WithEvents EndHeadLocateOffsetXUnit_Label As System.Windows.Forms.Label
    Public WithEvents CutPreview_Button As System.Windows.Forms.Button
    Public WithEvents ReverseCut_Frame As System.Windows.Forms.GroupBox
    Public WithEvents ReverseCut_Label As System.Windows.Forms.Label
    Public WithEvents EdgeDetection_Frame As System.Windows.Forms.GroupBox
    Public WithEvents EdgeDetection_Corner_Label As System.Windows.Forms.Label
    Public WithEvents EdgeDetection_Check As System.Windows.Forms.CheckBox
    Public WithEvents EdgeDetection_Way4_Option As System.Windows.Forms.RadioButton
    Public WithEvents EdgeDetection_Way3_Option As System.Windows.Forms.RadioButton
    Public WithEvents EdgeDetection_Way2_Option As System.Windows.Forms.RadioButton
    Public WithEvents EdgeDetection_Way1_Option As System.Windows.Forms.RadioButton
    Public WithEvents EdgeDetection_Way_Label As System.Windows.Forms.Label
    Friend WithEvents EdgeDetection_Corner_ComboBox As System.Windows.Forms.ComboBox
    Public WithEvents MachineState_Label As System.Windows.Forms.Label
    Public WithEvents Toggle_1 As System.Windows.Forms.RadioButton
    Public WithEvents Toggle_2 As System.Windows.Forms.RadioButton
    Public WithEvents Toggle_OFF As System.Windows.Forms.RadioButton
    Public WithEvents TraceOutput_Button As System.Windows.Forms.Button
    Private WithEvents CautionButton_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MachineState_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OutputOption_GroupBox As System.Windows.Forms.GroupBox
    Public WithEvents TomboSearchPosAfter3_LB_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter2_LB_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter1_LB_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst3_LB_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst2_LB_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst1_LB_Option As System.Windows.Forms.RadioButton
    Friend WithEvents FluteDirection_Flame As GroupBox
    Friend WithEvents FluteDirectionOutPut_Check As CheckBox
    Friend WithEvents FluteDirectionOutPut_Label As Label
    Friend WithEvents FluteDirectionH_button As RadioButton
#End Region
End Class
