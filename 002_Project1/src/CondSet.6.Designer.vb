Partial Class CondSet
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents CircleThetaCorrectFrame As System.Windows.Forms.GroupBox
	Public WithEvents CircleThetaCorrectSitaHead2Text6 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead2Text5 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead2Text4 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead2Text3 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead2Text2 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead2Text1 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text6 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text5 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text4 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text3 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text2 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectSitaHead1Text1 As System.Windows.Forms.TextBox
	Public WithEvents CircleThetaCorrectHead2Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectHead1Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita6Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita5Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita4Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita3Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita2Label As System.Windows.Forms.Label
	Public WithEvents CircleThetaCorrectSita1Label As System.Windows.Forms.Label
	Public WithEvents StartPenPressCorrect_Frame As System.Windows.Forms.GroupBox
	Public WithEvents StartPenPressCorrect_Text As System.Windows.Forms.TextBox
	Public WithEvents StartPenPressCorrect_Label As System.Windows.Forms.Label
	Public WithEvents StartPenPressCorrectUnit_Label As System.Windows.Forms.Label
	Public WithEvents CircleCutCount_Frame As System.Windows.Forms.GroupBox
	Public WithEvents CircleCutCountPlusCutTimes_Text As System.Windows.Forms.TextBox
	Public WithEvents CircleCutCountDiameter_Text As System.Windows.Forms.TextBox
	Public WithEvents CircleCutCountDiameterUnit_Label As System.Windows.Forms.Label
	Public WithEvents CircleCutCountPlusCutTimesUnit_Label As System.Windows.Forms.Label
	Public WithEvents CircleCutCountPlusCutTimes_Label As System.Windows.Forms.Label
	Public WithEvents CircleCutCountDiameter_Label As System.Windows.Forms.Label
	Public WithEvents MillingUseOut_Frame As System.Windows.Forms.GroupBox
	Public WithEvents VCutPos_Frame As System.Windows.Forms.GroupBox
	Public WithEvents StartPenPressCorrect_Check As System.Windows.Forms.CheckBox
	Public WithEvents MillingJointPause_Check As System.Windows.Forms.CheckBox
	Public WithEvents MillingJointHeight_Text As System.Windows.Forms.TextBox
	Public WithEvents MillingJointHeightUnit_Label As System.Windows.Forms.Label
	Public WithEvents MillingJointHeight_Label As System.Windows.Forms.Label
#End Region 
End Class
