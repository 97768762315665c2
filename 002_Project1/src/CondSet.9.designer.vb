Partial Class CondSet
    Inherits System.Windows.Forms.Form

    Public WithEvents CircleThetaCorrectSitaHead3Text6 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectSitaHead3Text5 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectSitaHead3Text4 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectSitaHead3Text3 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectSitaHead3Text2 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectSitaHead3Text1 As System.Windows.Forms.TextBox
    Public WithEvents CircleThetaCorrectHead3Label As System.Windows.Forms.Label
    Friend WithEvents BaseTool_Label As System.Windows.Forms.Label
    Friend WithEvents BaseStation_Label As System.Windows.Forms.Label
    Friend WithEvents Cond_Down_Button As System.Windows.Forms.Button
    Friend WithEvents Cond_Up_Button As System.Windows.Forms.Button
    Friend WithEvents Cond_Add_Button As System.Windows.Forms.Button
    Public WithEvents BaseTool_Combo As System.Windows.Forms.ComboBox
    Public WithEvents BaseStation_Combo As System.Windows.Forms.ComboBox
    Public WithEvents VCutDoubleCutSetting_Frame As System.Windows.Forms.GroupBox
    Public WithEvents VCutZUncutDouble_Text As System.Windows.Forms.TextBox
    Public WithEvents VCutZUncutDouble_Label As System.Windows.Forms.Label
    Public WithEvents VCutZUncutDoubleUnit_Label As System.Windows.Forms.Label

    Public WithEvents VCutZUncutSingle_Text As System.Windows.Forms.TextBox
    Public WithEvents VCutZUncutSingle_Label As System.Windows.Forms.Label
    Public WithEvents VCutZUncutSingleUnit_Label As System.Windows.Forms.Label
    Public WithEvents VCutFoldWSingle_Text As System.Windows.Forms.TextBox
    Public WithEvents VCutFoldWSingle_Label As System.Windows.Forms.Label
    Public WithEvents VCutFoldWSingleUnit_Label As System.Windows.Forms.Label
    Friend WithEvents VCutDoubleSetting_Plus_PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents VCutDoubleCutSettingB_Label As System.Windows.Forms.Label
    Public WithEvents VCutDoubleCutSettingA_Label As System.Windows.Forms.Label
    Public WithEvents VCutSingleCutSettingB_Label As System.Windows.Forms.Label
    Public WithEvents VCutSingleCutSettingA_Label As System.Windows.Forms.Label
    Public WithEvents VCutThetaSetting_Frame As System.Windows.Forms.GroupBox
    Friend WithEvents VCutThetaSetting_PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents VCutTheta_Text As System.Windows.Forms.TextBox
    Public WithEvents VCutTheta_Label As System.Windows.Forms.Label
    Public WithEvents VCutThetaUnit_Label As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MillingFinish2_PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents MillingFinishNote2_Label As System.Windows.Forms.Label
    Friend WithEvents MillingFinish1_PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents MillingFinishNote1_Label As System.Windows.Forms.Label
    Public WithEvents MillingFinishCut_Check As System.Windows.Forms.CheckBox
    Public WithEvents MillingFinishOffset_Text As System.Windows.Forms.TextBox
    Public WithEvents MillingFinishOffsetUnit_Label As System.Windows.Forms.Label
    Public WithEvents MillingFinishOffset_Label As System.Windows.Forms.Label
    Public WithEvents CircleThetaCorrectSitaHead3Text7 As System.Windows.Forms.TextBox
End Class
